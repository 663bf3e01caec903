' Turns a numeric error code into a text description. DescribeErrorCode matches the code against a
' fixed set of known values, and for each one it fetches the text from EmbeddedStrings.ReadString
' using a number fixed for that case. Any code without its own case takes the shared fallback text
' with the code itself inserted. This includes gaps inside a group, such as &H104 or &H106. The
' function keeps no state, so calls need no particular order.
Imports MiveZa
Namespace Global.App
Friend Module ErrorDescriptions

Public Function DescribeErrorCode(errorCode As UInteger) As String

    ' Every branch below, Case Else included, assigns result, so this empty initial value is never
    ' what the function returns.
    Dim result As String = ""

    Select Case errorCode

        ' Codes &H0 through &H10 form one unbroken run. From &H101 upward, the codes are grouped
        ' by their high byte, and only the listed low bytes in each group have their own text.
        Case &H0UI
            result = EmbeddedStrings.ReadString(320943)

        Case &H1UI
            result = EmbeddedStrings.ReadString(321010)

        Case &H2UI
            result = EmbeddedStrings.ReadString(321055)

        Case &H3UI
            result = EmbeddedStrings.ReadString(321138)

        Case &H4UI
            result = EmbeddedStrings.ReadString(321183)

        Case &H5UI
            result = EmbeddedStrings.ReadString(321308)

        Case &H6UI
            result = EmbeddedStrings.ReadString(321413)

        Case &H7UI
            result = EmbeddedStrings.ReadString(321464)

        Case &H8UI
            result = EmbeddedStrings.ReadString(321499)

        Case &H9UI
            result = EmbeddedStrings.ReadString(321580)

        Case &HAUI
            result = EmbeddedStrings.ReadString(321673)

        Case &HBUI
            result = EmbeddedStrings.ReadString(321794)

        Case &HCUI
            result = EmbeddedStrings.ReadString(321873)

        Case &HDUI
            result = EmbeddedStrings.ReadString(321936)

        Case &HEUI
            result = EmbeddedStrings.ReadString(322009)

        Case &HFUI
            result = EmbeddedStrings.ReadString(322078)

        Case &H10UI
            result = EmbeddedStrings.ReadString(322137)

        Case &H101UI
            result = EmbeddedStrings.ReadString(322188)

        Case &H102UI
            result = EmbeddedStrings.ReadString(322261)

        Case &H103UI
            result = EmbeddedStrings.ReadString(322340)

        Case &H105UI
            result = EmbeddedStrings.ReadString(322405)

        Case &H107UI
            result = EmbeddedStrings.ReadString(322500)

        Case &H109UI
            result = EmbeddedStrings.ReadString(322533)

        Case &H110UI
            result = EmbeddedStrings.ReadString(322614)

        Case &H111UI
            result = EmbeddedStrings.ReadString(322697)

        Case &H112UI
            result = EmbeddedStrings.ReadString(322808)

        Case &H202UI
            result = EmbeddedStrings.ReadString(322859)

        Case &H204UI
            result = EmbeddedStrings.ReadString(322926)

        Case &H301UI
            result = EmbeddedStrings.ReadString(322983)

        Case &H302UI
            result = EmbeddedStrings.ReadString(323034)

        Case &H303UI
            result = EmbeddedStrings.ReadString(323105)

        Case &H401UI
            result = EmbeddedStrings.ReadString(323134)

        Case &H402UI
            result = EmbeddedStrings.ReadString(323221)

        Case &H501UI
            result = EmbeddedStrings.ReadString(323276)

        Case &H503UI
            result = EmbeddedStrings.ReadString(323337)

        Case &H505UI
            result = EmbeddedStrings.ReadString(323412)

        Case &H601UI
            result = EmbeddedStrings.ReadString(323479)

        Case &H602UI
            result = EmbeddedStrings.ReadString(323566)

        Case &H603UI
            result = EmbeddedStrings.ReadString(323637)

        Case &H604UI
            result = EmbeddedStrings.ReadString(323678)

        Case &H605UI
            result = EmbeddedStrings.ReadString(323733)

        Case &H606UI
            result = EmbeddedStrings.ReadString(323780)

        Case &H607UI
            result = EmbeddedStrings.ReadString(323843)

        Case &H608UI
            result = EmbeddedStrings.ReadString(323900)

        Case &H609UI
            result = EmbeddedStrings.ReadString(323949)

        Case &H60AUI
            result = EmbeddedStrings.ReadString(324002)

        Case &H60BUI
            result = EmbeddedStrings.ReadString(324059)

        Case &H701UI
            result = EmbeddedStrings.ReadString(324132)

        Case &H801UI
            result = EmbeddedStrings.ReadString(324187)

        Case &H901UI
            result = EmbeddedStrings.ReadString(324288)

        ' &HFFFF gets no text of its own: it uses the same fallback template as Case Else, and the
        ' inserted value is its decimal form, 65535.
        Case &HFFFFUI
            result = String.Format(EmbeddedStrings.ReadString(324367), errorCode.ToString())

        Case Else

            ' ToString renders the code in decimal, not hex, so an unlisted code such as &H104
            ' shows up as 260 in the formatted fallback text.
            result = String.Format(EmbeddedStrings.ReadString(324367), errorCode.ToString())
    End Select

    ' The caller receives whatever ReadString or String.Format produced, with no further trimming
    ' or checking here.
    Return result
End Function

End Module
End Namespace
