Public Class FormFoundExelFiles
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim i As Integer
        Dim sName As Object = Nothing

        ' Uppercasing matches the macro workbook in any letter case.
        For i = LBound(Form1.oAllWorkbooks) To UBound(Form1.oAllWorkbooks)
            sName = UCase(Form1.oAllWorkbooks(i).Name)
            If sName <> "PERSONAL.XLS" Then
                ListBox1.Items.Add(Form1.oAllWorkbooks(i).Path & "\" & Form1.oAllWorkbooks(i).Name)
            End If

        Next
    End Sub

    Private Sub ListBox1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedValueChanged
        ' An empty Path leaves a leading backslash; strip it so Tag holds just the name.
        If Mid(ListBox1.Text, 1, 1) = "\" Then
            Tag = Mid(ListBox1.Text, 2)
        Else
            Me.Tag = ListBox1.Text
        End If
        ' Close ends the dialog without disposing it, so the caller can still read Tag; under Mono,
        ' only Close enables the caller's form again.
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
