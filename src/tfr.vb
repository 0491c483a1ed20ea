''' <summary>
''' Shows a request code and the remaining grace days, and lets the user either request a license
''' key by email or enter one. On load, the request code is t.hs encrypted with t.chi. btnE emails
''' that code with the company and website fields, then calls t.ex and t.preatirziu and refreshes
''' the day count. btnv accepts a key only if decrypting it with t.chd gives back t.hs, then stores
''' it and hides btnr on Form1.
''' </summary>
Public Class tfr
    Public Sub New()

        InitializeComponent()

    End Sub
    Private Sub tfr_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtuc.Text = t.SymmCrypto.e(t.hs, t.chi)
        Label2.Text = "There are " & t.lZileramase.ToString & " day(s) left in your grace period."
    End Sub

    Private Sub Image1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Image1.Click
        System.Diagnostics.Process.Start("http://www.britevio.com")
    End Sub

    Private Sub btnBuyNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        System.Diagnostics.Process.Start("https://store.kagi.com/cgi-bin/store.cgi?storeID=YOUR_STORE_ID&&")
    End Sub
    Private Sub btnE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnE.Click
        Dim str2 As String = "sales@britevio.com"
        Dim str3 As String = ("License key request, " & My.Application.Info.Title & " ~ Ver." & My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString & "." & My.Application.Info.Version.Build.ToString)
        ' The body holds, in this order, the request code, the literal "click", t.CiteClickuri,
        ' company and website, separated by CrLf and "~" markers.
        Dim str6 As String = String.Concat(New String() {Me.txtuc.Text, ControlChars.CrLf, "click", ControlChars.CrLf, t.CiteClickuri.ToString, "~", ControlChars.CrLf, Me.txtCompany.Text, "~", ControlChars.CrLf, Me.txtWebsite.Text})
        clsError.SendEmail(str2, str3, str6)

        ' The same recipient, subject and body built above are passed to OpenEmail.
        str2 = "sales@britevio.com"
        str3 = ("License key request, " & My.Application.Info.Title & " ~ Ver." & My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString & "." & My.Application.Info.Version.Build.ToString)
        str6 = String.Concat(New String() {Me.txtuc.Text, ControlChars.CrLf, "click", ControlChars.CrLf, t.CiteClickuri.ToString, "~", ControlChars.CrLf, Me.txtCompany.Text, "~", ControlChars.CrLf, Me.txtWebsite.Text})
        clsError.OpenEmail(str2, str3, str6)

        ' Both calls run before the label reads t.lZileramase again, so the label shows the value
        ' they leave.
        t.ex()
        t.preatirziu()
        Label2.Text = "There are " & t.lZileramase.ToString & " day(s) left in your grace period."
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    Private Sub btnv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnv.Click
        Dim str As String = t.SymmCrypto.d(Me.txtl.Text, t.chd)
        ' An empty decryption result is always rejected.
        If ((str.Length > 0) And (str = t.hs)) Then
            ' The application name is the encrypted assembly name plus the major version, so each
            ' major version reads and writes its own stored key.
            SaveSetting(t.SymmCrypto.e(My.Application.Info.AssemblyName & My.Application.Info.Version.Major.ToString, t.chi), "position", "lk", Me.txtl.Text)
            MsgBox("License key validated successfully! Thank you.")
            My.Forms.Form1.btnr.Visible = False
            Me.Close()

        Else
            ' On failure the form stays open so the user can try another key.
            MsgBox("Validation failed! Please contact sales@britevio.com for help.")
        End If
    End Sub
End Class
