Namespace Encode_It
''' <summary>
''' Reads the product's published data from My.Settings.sUpdateUrl and tells whether this build
''' is current. Show it with ShowDialog(MainFrm), whose helpers do the checks.
''' </summary>
Public Class UpdateGui
    Private reader As Data.DataReader

    ' The data is read here rather than in Load, so a WebException reaches the caller's Catch.
    Public Sub New()
        InitializeComponent()
        If My.Settings.sUpdateUrl <> "" Then
            reader = New Data.DataReader(My.Settings.sUpdateUrl)
        End If
    End Sub

    Private Sub UpdateGui_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblThisVersion.Text = "This version: " & AppInfo.version.ToString
        If reader Is Nothing Then
            lblStatus.Text = "No update address is set."
            Exit Sub
        End If
        lblOnlineVersion.Text = "Published version: " & reader.GetDataItem(Data.DataItem.ItemIDs.ProductVersion).Value

        Try
            Dim frm As MainFrm = CType(Owner, MainFrm)
            ' Data published for another product says nothing about this one's version.
            If Not frm.HasSameGUID(reader) Then
                lblStatus.Text = "The published data is not for this product."
            ElseIf frm.OnlineVersionNewer(reader) Then
                lblStatus.Text = "A newer version is available."
            Else
                lblStatus.Text = "This version is up to date."
            End If
        Catch ex As Exception
            ' An unreadable published version, or no GUID on this build.
            lblStatus.Text = "The versions could not be compared: " & ex.Message
        End Try
    End Sub

End Class
End Namespace
