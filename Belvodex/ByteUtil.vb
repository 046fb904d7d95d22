Imports System.IO
Imports System.Text

Imports Dart.PowerTCP.Sockets

'Summary: byte utilities
Module ByteUtil

    'replace the find pattern with the replace pattern
    Function ByteReplace(ByVal Source() As Byte, ByVal Find() As Byte, ByVal Replace() As Byte) As Byte()
        ' The find-and-replace is done by SegmentedStream.Write while Source passes into a fresh
        ' MemoryStream. The result is then read back out of that stream.
        Dim ss As SegmentedStream = New SegmentedStream(New MemoryStream)
        ss.Write(Source, Find, Replace, 0, Source.Length)
        ss.Flush()
        ss.Position = 0
        ' ReDim gives the local parameter a new array sized to the rewritten data, so a result
        ' longer or shorter than the input fits. The caller's array is left untouched.
        ReDim Source(CInt(ss.Length - 1))
        ss.Read(Source, 0, Source.Length)
        Return Source
    End Function

    'replace the find pattern with the replace pattern
    Function ByteReplace(ByVal Bytes() As Byte, ByVal Find As String, ByVal Replace As String) As Byte()
        ' The strings become bytes through ASCII encoding, so any non-ASCII character turns into
        ' '?' and is matched or inserted as that byte.
        Dim B1() As Byte = System.Text.Encoding.ASCII.GetBytes(Find)
        Dim B2() As Byte = System.Text.Encoding.ASCII.GetBytes(Replace)
        Return ByteReplace(Bytes, B1, B2)
    End Function

    'replace the find pattern with the replace pattern
    Function ByteReplace(ByVal Source As String, ByVal Find As String, ByVal Replace As String) As String
        Dim B1() As Byte = System.Text.Encoding.ASCII.GetBytes(Find)
        Dim B2() As Byte = System.Text.Encoding.ASCII.GetBytes(Replace)
        Dim B3() As Byte = System.Text.Encoding.ASCII.GetBytes(Source)
        Return System.Text.Encoding.ASCII.GetString(ByteReplace(B3, B1, B2))
    End Function

    'Summary: splits the Source array on Token.
    'must return at least one value if array is empty.

    'overload
    Function ByteSplit(ByVal Source() As Byte, ByVal Token() As Byte, Optional ByVal Limit As Integer = -1) As ArrayList
        Dim Buffer(Source.Length) As Byte
        Dim Total As Integer
        Dim HasMore As Boolean
        Dim Results As ArrayList = New ArrayList
        Dim MS As MemoryStream
        Dim SS As SegmentedStream = New SegmentedStream(New MemoryStream(Source))
        HasMore = True
        ' Limit 0 gives an empty list. Limit 1 or an empty token gives one element, which is the
        ' Source array itself rather than a copy.
        If Limit = 0 Then Return Results
        If Limit = 1 Or Token.Length = 0 Then
            Results.Add(Source)
            Return Results
        End If
        ' Any negative Limit, including the default -1, is replaced by Source.Length, so the cap
        ' then scales with the input.
        If Limit < 0 Then Limit = Source.Length
        While HasMore
            ' Read fills Buffer up to the next token and sets HasMore when it finds one. Total
            ' then includes the token, which is why the token length is subtracted to get the
            ' piece.
            Total = SS.Read(Buffer, Token, HasMore)
            If HasMore Then
                MS = New MemoryStream(Buffer, 0, Total - Token.Length)
            Else
                MS = New MemoryStream(Buffer, 0, Total + Token.Length - 1)
            End If
            Results.Add(MS.ToArray)
            ' Once Limit - 1 pieces exist, everything left becomes one final unsplit piece. For
            ' example, Limit 3 on "a,b,c,d" with "," gives "a", "b" and "c,d".
            If Results.Count = Limit - 1 Then
                ' The stream may have read ahead of the last token, so the position is moved back
                ' by Available to where the remainder starts.
                SS.Position -= SS.Available
                If SS.Position <> SS.Length Then
                    Dim Size = SS.Length - SS.Position
                    SS.Flush()
                    Dim Buf(Size - 1) As Byte
                    SS.Read(Buf, 0, Buf.Length)
                    Results.Add(Buf)
                End If
                HasMore = False
            End If
        End While
        Return Results
    End Function

    Function ByteSplit(ByVal Source() As Byte, ByVal Token As String, Optional ByVal Limit As Integer = -1) As ArrayList
        Return ByteSplit(Source, System.Text.Encoding.ASCII.GetBytes(Token), Limit)
    End Function

    Function ByteSplit(ByVal Source As String, ByVal Token As String, Optional ByVal Limit As Integer = -1) As String()
        Dim TokenBytes() As Byte = System.Text.Encoding.ASCII.GetBytes(Token)
        Dim SourceBytes() As Byte = System.Text.Encoding.ASCII.GetBytes(Source)
        Dim Results As ArrayList = ByteSplit(SourceBytes, TokenBytes, Limit)
        ' With Limit 0 the list is empty and Results.Count - 1 is -1, which declares an empty
        ' string array.
        Dim StringResults(Results.Count - 1) As String
        For I As Integer = 0 To StringResults.Length - 1
            StringResults(I) = System.Text.Encoding.ASCII.GetString(CType(Results(I), Byte()))
        Next I
        Return StringResults

    End Function

    Sub ByteCat(ByRef Destination() As Byte, ByVal Source() As Byte)
        ' Destination is ByRef, so the caller's variable receives the enlarged array. For example,
        ' 3 bytes plus 2 gives length 5, with Source copied from index 3.
        ReDim Preserve Destination(Destination.Length + Source.Length - 1)
        Source.CopyTo(Destination, Destination.Length - Source.Length)
    End Sub

    Sub ByteCat(ByRef Destination() As Byte, ByVal Source As String)
        Dim sourcebytes() As Byte = GetAsciiBytes(Source)
        ReDim Preserve Destination(Destination.Length + sourcebytes.Length - 1)
        sourcebytes.CopyTo(Destination, Destination.Length - sourcebytes.Length)
    End Sub

    Function GetAsciiBytes(ByVal Data As String) As Byte()
        Return System.Text.Encoding.ASCII.GetBytes(Data)
    End Function

    'BytePos is the position starting at the end of the pattern searched
    Function ByteFind(ByVal Bytes() As Byte, ByVal Token() As Byte) As Long
        Dim BytePos As Long
        Dim HasMore As Boolean
        Dim SS As SegmentedStream = New SegmentedStream(New MemoryStream(Bytes))
        ' The same Bytes array backs the stream and receives the read. When no token is found, the
        ' count is discarded and -1 returned.
        BytePos = SS.Read(Bytes, Token, HasMore)
        If Not HasMore Then Return -1
        Return BytePos

    End Function

    Function ByteFind(ByVal Bytes() As Byte, ByVal Token As String) As Long
        Return ByteFind(Bytes, System.Text.Encoding.ASCII.GetBytes(Token))
    End Function

    Function BytesUpToToken(ByVal Bytes() As Byte, ByVal Token As String, ByVal Count As Long) As Byte()
        Dim Total As Integer
        Dim Buffer(Bytes.Length) As Byte
        Dim HasMore As Boolean
        Dim SS As SegmentedStream = New SegmentedStream(New MemoryStream(Bytes))
        HasMore = True
        If Count < 1 Or Token.Length = 0 Then Return Nothing
        ' Each pass consumes through one more token, so Total reaches the end of the Count-th
        ' token. For example, Count 2 on "a;b;c" with ";" gives "a;b;".
        While HasMore And Count > 0
            Total += SS.Read(Buffer, GetAsciiBytes(Token), HasMore)
            Count -= 1
        End While
        Return ByteTrunc(Bytes, Total)
    End Function

    Function ByteTrunc(ByVal Bytes() As Byte, ByVal Count As Long) As Byte()
        ' Count 0 declares Buffer(-1), an empty array. A Count larger than Bytes.Length makes
        ' Array.Copy throw.
        Dim Buffer(CInt(Count - 1)) As Byte
        Array.Copy(Bytes, Buffer, Buffer.Length)
        Return Buffer
    End Function
End Module
