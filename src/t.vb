Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Trial and licence: the user code, the licence key check, the 30-day grace period and the
''' search click count, kept in the settings beside the licence key.
''' </summary>
Module t
    Public lZileramase As Long

    Public ReadOnly chi As String = "FSR-chi-" & My.Application.Info.Title
    Public ReadOnly chd As String = "FSR-chd-" & My.Application.Info.Title

    Private Const iZileGratie As Integer = 30
    Private Const iZilePrelungire As Integer = 15

    ''' <summary>
    ''' This machine's identity, from which the user code is made.
    ''' </summary>
    Public ReadOnly Property hs() As String
        Get
            Return Environment.MachineName & "~" & Environment.UserName
        End Get
    End Property

    ''' <summary>
    ''' True only when the key stored by tfr.btnv decodes to this machine's identity.
    ''' </summary>
    Public ReadOnly Property ein() As Boolean
        Get
            Dim str As String = SymmCrypto.d(GetSetting(NumeSetari, "position", "lk", ""), chd)
            Return str.Length > 0 And str = hs
        End Get
    End Property

    ' The settings' name that tfr.btnv stores the licence key under.
    Friend ReadOnly Property NumeSetari() As String
        Get
            Return SymmCrypto.e(My.Application.Info.AssemblyName & My.Application.Info.Version.Major.ToString, chi)
        End Get
    End Property

    ''' <summary>
    ''' Records the first day of use the first time, sets lZileramase to the days left of the grace
    ''' period, and returns the days since the first use.
    ''' </summary>
    Public Function preatirziu() As Long
        Dim sPrimaZi As String = GetSetting(NumeSetari, "position", "pz", "")
        If sPrimaZi = "" Then
            sPrimaZi = Date.Today.ToString("yyyy-MM-dd")
            SaveSetting(NumeSetari, "position", "pz", sPrimaZi)
        End If
        Dim lZile As Long = DateDiff(DateInterval.Day, Date.ParseExact(sPrimaZi, "yyyy-MM-dd", Nothing), Date.Today)
        lZileramase = Math.Max(0, iZileGratie + CInt(GetSetting(NumeSetari, "position", "px", "0")) - lZile)
        Return lZile
    End Function

    ''' <summary>
    ''' Extends the grace period once; later calls add nothing.
    ''' </summary>
    Public Sub ex()
        SaveSetting(NumeSetari, "position", "px", iZilePrelungire.ToString)
    End Sub

    Public Sub InregClickuri()
        SaveSetting(NumeSetari, "position", "cl", (CiteClickuri() + 1).ToString)
    End Sub

    Public Function CiteClickuri() As Long
        Return CLng(GetSetting(NumeSetari, "position", "cl", "0"))
    End Function

    ''' <summary>
    ''' Symmetric encryption with Base64 text; d answers "" for text that does not decode.
    ''' </summary>
    Public Class SymmCrypto
        Private Shared Function Algoritm(ByVal sCheie As String) As SymmetricAlgorithm
            Dim oAlg As SymmetricAlgorithm = Aes.Create()
            Dim bCheie As Byte() = New SHA256Managed().ComputeHash(Encoding.UTF8.GetBytes(sCheie))
            oAlg.Key = bCheie
            oAlg.IV = New MD5CryptoServiceProvider().ComputeHash(bCheie)
            Return oAlg
        End Function

        Public Shared Function e(ByVal sText As String, ByVal sCheie As String) As String
            Dim bText As Byte() = Encoding.UTF8.GetBytes(sText)
            Return Convert.ToBase64String(Algoritm(sCheie).CreateEncryptor().TransformFinalBlock(bText, 0, bText.Length))
        End Function

        Public Shared Function d(ByVal sText As String, ByVal sCheie As String) As String
            Try
                Dim bText As Byte() = Convert.FromBase64String(sText)
                Return Encoding.UTF8.GetString(Algoritm(sCheie).CreateDecryptor().TransformFinalBlock(bText, 0, bText.Length))
            Catch
                Return ""
            End Try
        End Function
    End Class
End Module
