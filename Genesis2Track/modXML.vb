Option Strict On
Option Explicit On

Module modXML
    ' Parses data given a specific tag using XML
    ' Takes in a data, tag and instance value.  Returns the <value> from
    ' <tag>...<value>...</tag> block given.  If the file contains more than
    ' one instance of the tag, provide the instance multiplier to get the
    ' correct one.
    Function getXMLTag(ByRef data As String, ByRef tag As String, ByVal instance As Integer) As String
        Dim bytX, temp As Integer
        Dim bytMode, bytStartStop, bytEndTag, bytFound As Boolean
        Dim outvalue, strTemp As String
        ' data is ByRef, so the caller's string also loses its line breaks, tabs and spaces, and
        ' returned values keep no spaces.
        data = Replace(data, vbCrLf, "")
        data = Replace(data, Chr(9), "")
        data = Replace(data, " ", "")
        bytX = 1
        temp = 0

        Do
        bytStartStop = False : bytMode = False : bytEndTag = False : outvalue = "" : strTemp = "" : bytFound = False
        Do Until bytFound
        If bytX > Len(data) Then
            getXMLTag = ""
            Exit Function
        End If
        If Mid(data, bytX, 1) = "<" Then
            bytMode = True
            strTemp = ""
            If Mid(data, bytX + 1, 1) = "/" Then
                ' Inside the wanted block, the "<" of a closing tag is kept so the trim at the end
                ' lines up.
                If bytStartStop Then outvalue = outvalue & "<"
                bytEndTag = True
                bytX = bytX + 1
            End If
        ElseIf Mid(data, bytX, 1) = ">" Then
            If strTemp = tag Then
                If bytEndTag Then
                    bytFound = True
                Else
                    bytStartStop = True
                End If
            End If
            bytMode = False
            bytEndTag = False
            If Not bytFound Then
                temp = 0
            End If
        ElseIf bytMode Then
            strTemp = strTemp & Mid(data, bytX, 1)
            temp = temp + 1
        End If
        If bytStartStop Then outvalue = outvalue & Mid(data, bytX, 1)
        bytX = bytX + 1
        Loop
        ' outvalue holds the opening ">", the value, then "</tag>", and temp is the closing tag
        ' name's length. "<a>v</a>" gives ">v</a>", and 6 - (1+4) leaves "v".
        getXMLTag = Mid(outvalue, 2, Len(outvalue) - (temp + 4))
        instance = instance - 1
        ' bytX is not reset, so each pass finds the next block. An instance of 1 or less returns
        ' the first, and too few blocks returns "".
        If instance <= 0 Then Exit Do
        Loop

        Return getXMLTag
    End Function
End Module
