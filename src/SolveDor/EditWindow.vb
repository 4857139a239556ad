Namespace Encode_It
''' <summary>
''' "Quick Edit" window for grid cells. It holds only the OK button (named "cmdOk"); the
''' caller adds the text box or combo box at the top (y = 10), sets Text and Location, hooks
''' cmdOk.Click (which applies the value to every selected row and closes the window) and
''' shows it with ShowDialog. cmdOk has no DialogResult, so the window stays open when that
''' handler rejects the value. Being modal, it is not disposed on Close, so the shared combo
''' boxes the caller moves onto it stay usable.
''' </summary>
Friend Class EditWindow

End Class
End Namespace
