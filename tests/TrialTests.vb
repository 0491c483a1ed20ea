''' <summary>The trial period and the register dialog's licence key check.</summary>
Public Class TrialTests
    <Fact>
    Sub The_grace_period_is_30_days_from_the_first_use()
        ' With the settings forgotten, the first call records today as the first day, so 0 days
        ' have passed and all 30 remain.
        ResetTrial()
        Assert.Equal(0L, t.preatirziu())
        Assert.Equal(30L, t.lZileramase)
        ' Moving the first day back 31 days gives 30 + 0 − 31 = −1 days left, which Math.Max
        ' raises to 0.
        SaveSetting(t.NumeSetari, "position", "pz", Date.Today.AddDays(-31).ToString("yyyy-MM-dd"))
        Assert.Equal(31L, t.preatirziu())
        Assert.Equal(0L, t.lZileramase)
        Assert.False(t.ein)
    End Sub

    <Fact>
    Sub Validate_refuses_a_wrong_licence_key()
        Dim f As New tfr
        ' The second key is this machine's identity encrypted with chi, but ein decrypts with chd,
        ' so a key made with the wrong secret is refused as well.
        For Each sKey As String In {"not a key", t.SymmCrypto.e(t.hs, t.chi)}
            f.txtl.Text = sKey
            Assert.Equal({"Validation failed! Please contact sales@britevio.com for help."}, Answering(DialogResult.OK, Sub() Raise(f, "btnv_Click")))
        Next
        Assert.False(t.ein)
    End Sub

    <Fact>
    Sub Create_EMail_sends_the_licence_request_and_extends_the_grace_period_once()
        Dim sPickup As String = NewFolder()
        Environment.SetEnvironmentVariable("CDO_PICKUP_DIRECTORY", sPickup)
        ResetTrial()
        t.preatirziu()
        t.InregClickuri()
        Dim f As New tfr
        Raise(f, "tfr_Load")
        f.txtCompany.Text = "Acme"
        f.txtWebsite.Text = "acme.example"
        Raise(f, "btnE_Click")
        ' The second click adds nothing: ex stores a fixed 15, so the label shows 30 + 15 = 45
        ' days, not 60.
        Raise(f, "btnE_Click")
        Assert.Equal("There are 45 day(s) left in your grace period.", f.Label2.Text)
        Dim sMail As String = File.ReadAllText(Directory.GetFiles(sPickup).First())
        Assert.Contains("To: sales@britevio.com", sMail)
        Assert.Contains("Subject: License key request, ", sMail)
        ' The body carries the user code, the word click, the click count of 1 recorded above, and
        ' then the company and website fields.
        Assert.Contains(f.txtuc.Text & vbCrLf & "click" & vbCrLf & "1~" & vbCrLf & "Acme~" & vbCrLf & "acme.example", sMail)
    End Sub
End Class
