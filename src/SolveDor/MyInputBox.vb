Namespace Encode_It
''' <summary>
''' Asks for the name of a new device folder. The caller hooks txtNewWpdFolder.Validating (which
''' checks the name) and cmdOk.Click (which makes the folder and closes the box), then shows it
''' with ShowDialog. The text box comes first in the tab order, so clicking OK or pressing Enter
''' validates it before OK's Click runs. cmdOk has no DialogResult: only the caller closes the box.
''' </summary>
Friend Class MyInputBox

    ' Mono validates every child again while the box closes. The name was already validated
    ' when focus left the box, and OK has put the new folder in the list, so a second pass would
    ' find the name there and keep the box open. Closing with the title-bar X validates nothing
    ' either.
    Public Overrides Function ValidateChildren() As Boolean
        Return True
    End Function
End Class
End Namespace
