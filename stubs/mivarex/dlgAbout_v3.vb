''-----------------------------------------------------------
'' Stand-in for the maker's library mivarex (class dlgAbout_v3):
'' a plain version dialog with the name, version, year and support address.
''-----------------------------------------------------------

Public Class dlgAbout_v3
    Inherits Form

    Public Sub New(ByVal softwareName As String, ByVal version As String, ByVal year As String, ByVal url As String)
        Dim lblInfo As New Label
        Dim btnOK As New Button

        lblInfo.Text = softwareName & vbNewLine & _
                       "バージョン " & version & vbNewLine & _
                       "Copyright (C) " & year & vbNewLine & _
                       url
        lblInfo.SetBounds(12, 12, 300, 80)

        btnOK.Text = "OK"
        btnOK.DialogResult = DialogResult.OK
        btnOK.SetBounds(237, 100, 75, 23)

        Text = "バージョン情報"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(324, 135)
        AcceptButton = btnOK
        Controls.Add(lblInfo)
        Controls.Add(btnOK)
    End Sub

End Class
