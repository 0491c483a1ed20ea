Public NotInheritable Class SplashScreen1

#Region " Properties "
    '
    ' Return the current assembly
    '
    Private Shared m_Assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
    '
    ' Get the assembly name
    '
    Private Shared m_AssemblyPath As String = m_Assembly.GetName().Name.Replace(" ", "_")
#End Region

    Private Sub SplashScreen1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '
        'Change the opacity of this form
        '
        Me.Opacity = 0.8
        '
        ' Set up the dialog text at runtime according to the application's assembly information.  
        '

        ' Application title
        If My.Application.Info.Title <> "" Then
            ApplicationTitle.Text = My.Application.Info.Title
        Else
            ' If the application title is missing, use the application name, without the extension
            ApplicationTitle.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        ' Version information: major, minor and build numbers
        Version.Text = System.String.Format("Version {0}.{1}.{2}", _
                                            My.Application.Info.Version.Major.ToString, _
                                            My.Application.Info.Version.Minor.ToString, _
                                            My.Application.Info.Version.Build.ToString)

        ' Copyright info
        Copyright.Text = My.Application.Info.Copyright

    End Sub

#Region " Methods "
    Private Sub Initialize()

    End Sub
    '
    Public Shared Function GetResource(ByVal FileName As String) As System.IO.Stream
        ' Resource names are the assembly name with spaces as underscores, a dot, then the file
        ' name: "My App" and "logo.png" give "My_App.logo.png".
        Return m_Assembly.GetManifestResourceStream(m_AssemblyPath & "." & FileName)
    End Function
    '
    ' The background of the splash screen is not painted here.
    '
    Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        ' Skipping the base call leaves the form background unpainted; the docked layout panel's
        ' stretched image fills the client area.
        Dim g As Graphics = pevent.Graphics
        ' We don't want to actually paint anything right here.
    End Sub
    '
#End Region

#Region " Event Handlers "
    '
    Private Sub SplashScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Timer1.Enabled = True
        Timer1.Start()
    End Sub
    '
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Stop before Dispose and Close so no further tick fires.
        Timer1.Stop()
        Timer1.Dispose()
        Me.Close()
    End Sub
    '
    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        ' The base call is skipped, so the form's Click event is not raised.
        Timer1.Stop()
        Timer1.Dispose()
        Me.Close()
    End Sub
    '
#End Region

    ''' <summary>
    ''' Clicks on child controls never reach OnClick, so each forwards here.
    ''' </summary>
    Private Sub MainLayoutPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainLayoutPanel.Click
        CloseSplashScreenSooner()
    End Sub

    Private Sub ApplicationTitle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplicationTitle.Click
        CloseSplashScreenSooner()
    End Sub

    Private Sub Version_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Version.Click
        CloseSplashScreenSooner()
    End Sub

    Private Sub Copyright_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Copyright.Click
        CloseSplashScreenSooner()
    End Sub

    Public Sub CloseSplashScreenSooner()
        Timer1.Stop()
        Timer1.Dispose()
        Me.Close()
    End Sub
End Class
