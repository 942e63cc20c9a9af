''' <summary>
''' Drives the real Fenetre, shown on its own UI thread as the program shows it, against the camera
''' stand-in of stubs/ (run through stubs/with-camera.sh, which sets CAMERA_PORT and CAMERA_LOG).
''' </summary>
Public Class FenetreTests
    Implements IDisposable

    ''' <summary>
    ''' Registry key the window reads its settings from and writes them back to. Demarrer deletes
    ''' this subtree before each start, so only the values the test writes are present.
    ''' </summary>
    Const Cle As String = "HKEY_CURRENT_USER\Software\MiteZo\EOS Remote Controler"
    ' Exposure lengths are compared within this margin, in ms: enough for a noisy machine, and
    ' still far below the gaps between the lengths the tests expect.
    Const Marge As Double = 200
    Shared ReadOnly Camera As String = Environment.GetEnvironmentVariable("CAMERA_PORT")
    ''' <summary>
    ''' Log file that gets one line per exposure. LignesCamera returns an empty array while the file
    ''' does not exist.
    ''' </summary>
    Shared ReadOnly JournalCamera As String = Environment.GetEnvironmentVariable("CAMERA_LOG")

    ''' <summary>
    ''' Created on the UI thread that Ouvrir starts. The test reaches it only through Sur and Lire,
    ''' which marshal onto that thread with Invoke.
    ''' </summary>
    Private fenetre As Fenetre
    ''' <summary>
    ''' Log lines already present when xUnit creates the instance for this test. Poses skips them,
    ''' so it sees only this test's exposures.
    ''' </summary>
    Private ReadOnly posesAvant As Integer = LignesCamera().Length

    <Fact>
    Public Sub Start_ShowsTheWindowWithSavedSettingsAndDefaults()
        ' Night mode and mirror lock-up are saved as on, so the window must restore both check
        ' boxes and their effects when it starts.
        Demarrer(Camera, nuit:=True, miroir:=True)

        Assert.Equal("EOS Remote Controler v2", Lire(Function() fenetre.Text))
        ' The combo must list exactly the ports the system reports, in the same order.
        Assert.Equal(SerialPort.GetPortNames(), Lire(Function() fenetre.ComboPortCOM.Items.Cast(Of String)().ToArray()))
        Assert.Equal(Camera, Lire(Function() fenetre.ComboPortCOM.Text))
        Assert.True(Lire(Function() fenetre.CheckNuit.Checked AndAlso fenetre.BackColor = Color.Black))
        Assert.True(Lire(Function() fenetre.CheckMiroir.Checked AndAlso fenetre.InterMiroir.Enabled))
        Assert.True(Lire(Function() fenetre.Start.Enabled))
        ' No row values are saved, so interval 1000 and unit Secondes are the window's defaults.
        For rang = 1 To 4
            Assert.Equal("1000", Champ("S1_Intervalle" & rang))
            Assert.Equal("Secondes", Champ("S1_Combotemps" & rang))
        Next
    End Sub

    <Fact>
    Public Sub PortChoice_IsUsedAndSavedForTheNextStart()
        ' With no saved port, the window must fall back to COM1.
        Demarrer(Nothing)
        Assert.Equal("COM1", Lire(Function() fenetre.ComboPortCOM.Text))

        ' Choosing the item must save it at once, which the next line checks. The shutter test
        ' must then use it, which the single logged exposure shows.
        Sur(Sub() fenetre.ComboPortCOM.SelectedItem = Camera)
        Assert.Equal(Camera, Registry.GetValue(Cle, "PortCom", Nothing))
        Obturateur(300)
        Assert.Single(Poses())

        ' Reopening without Demarrer keeps the registry as the window left it, so the new window
        ' must read back the port chosen above.
        Sur(Sub() fenetre.Close())
        Ouvrir()
        Assert.Equal(Camera, Lire(Function() fenetre.ComboPortCOM.Text))
    End Sub

    <Fact>
    Public Sub ShutterTest_KeepsTheShutterOpenWhileHeld()
        Demarrer(Camera)
        ' The button is held for 1000 ms. Durees then expects exactly one exposure within Marge of
        ' that length.
        Obturateur(1000)
        Durees(1000)
    End Sub

    <Fact>
    Public Sub ShutterTest_PortThatCannotBeOpened_ShowsTheError()
        Demarrer(Nothing)
        ' BeginInvoke is used because the error box is modal: an Invoke would wait for an answer
        ' that only this thread gives. The test polls for the box instead.
        fenetre.BeginInvoke(New MethodInvoker(Sub() Souris("OnMouseDown")))
        Attendre(Function() Invites().Any())
        ' With no saved port the window uses COM1. Opening it must fail with this exact message,
        ' and no exposure may be logged.
        Assert.Equal("Erreur, impossible d'accéder au port COM1", Repondre(Invites().First()))
        Assert.Empty(Poses())
    End Sub

    <Fact>
    Public Sub ImageSeries_RunsEachFrameWithTheFormLocked()
        Demarrer(Camera)
        ' Row 1 takes 2 frames of 300 ms, 200 ms apart. The arguments are count, length, unit,
        ' interval and darks.
        Ligne(1, "2", "300", "Millisecondes", "200")
        ' Empty and non-numeric counts are 0: their rows take no frame.
        Ligne(2, "abc", "300", "Millisecondes", "0")
        Ligne(3, "", "300", "Millisecondes", "0")
        ' Only row 1 takes frames, so the run should log two 300 ms exposures.
        Vider(4)
        ' Notes a change of the controls that the run makes from another thread than the window's.
        Dim horsFenetre = False
        ' Becomes true once a handler runs while InvokeRequired is true, that is, on another
        ' thread than the window's. OrElse keeps it true after that.
        Dim noter As EventHandler = Sub() horsFenetre = horsFenetre OrElse fenetre.InvokeRequired
        Sur(Sub()
                AddHandler fenetre.PoseEnCours.TextChanged, noter
                AddHandler fenetre.PoseEnCours.VisibleChanged, noter
                AddHandler fenetre.Start.EnabledChanged, noter
            End Sub)

        ' Sur waits for the click handler to return, so the run and its first prompt must go on
        ' after it. The test then polls for that prompt.
        Sur(Sub() fenetre.Start.PerformClick())
        Attendre(Function() Invites().Any())
        ' The first prompt announces the IMAGE frames. The next wait only succeeds once this
        ' prompt is answered.
        Assert.StartsWith("Poses IMAGE", Repondre(Invites().First()))
        Attendre(Function() Lire(Function() fenetre.PoseEnCours.Text) = "IM1 1 / 2")
        ' While the run goes on, the start button, the rows group and the port choice must all be
        ' disabled.
        Assert.False(Lire(Function() fenetre.Start.Enabled OrElse fenetre.GroupPoses.Enabled OrElse fenetre.ComboPortCOM.Enabled))
        ' The first frame is listed again because Deroulement starts with an empty last text.
        Assert.Equal("IM1 1 / 2|IM1 2 / 2", Deroulement())

        ' After the run the three controls must be enabled again.
        Assert.True(Lire(Function() fenetre.Start.Enabled AndAlso fenetre.GroupPoses.Enabled AndAlso fenetre.ComboPortCOM.Enabled))
        Assert.False(horsFenetre)
        Durees(300, 300)
    End Sub

    ''' <summary>
    ''' Ungrouped, each row's dark gets its own DARK prompt right after that row's images. Grouped,
    ''' both darks come after all images under one prompt. Either way there are four 300 ms
    ''' exposures.
    ''' </summary>
    <Theory>
    <InlineData(False, "Poses IMAGE|IM1 1 / 1|Poses DARK|DK1 1 / 1|IM2 1 / 1|Poses DARK|DK2 1 / 1")>
    <InlineData(True, "Poses IMAGE|IM1 1 / 1|IM2 1 / 1|Poses DARK|DK1 1 / 1|DK2 1 / 1")>
    Public Sub Darks_FollowTheirRowOrComeAllAtTheEnd(grouper As Boolean, deroulementAttendu As String)
        Demarrer(Camera)
        Ligne(1, "1", "300", "Millisecondes", "100", darks:="1")
        Ligne(2, "1", "300", "Millisecondes", "100", darks:="1")
        Vider(3)
        Sur(Sub() fenetre.CheckGroupDark.Checked = grouper)

        Sur(Sub() fenetre.Start.PerformClick())
        Assert.Equal(deroulementAttendu, Deroulement())
        Durees(300, 300, 300, 300)
    End Sub

    <Fact>
    Public Sub OffsetsAndFlats_PulseHalfASecondOneSecondApart()
        Demarrer(Camera)
        ' Two offsets and one flat: three 500 ms exposures, offsets first.
        Sur(Sub() fenetre.NbOFFSET.Text = "2")
        Sur(Sub() fenetre.NbFLATS.Text = "1")

        Sur(Sub() fenetre.Start.PerformClick())
        Assert.Equal("Poses OFFSET|OF 1 / 2|OF 2 / 2|Poses FLAT|FL 1 / 1", Deroulement())
        Dim releves = Durees(500, 500, 500)
        ' The gap runs from the end of the first pulse to the start of the second. For example,
        ' closed at 500 and reopened at 1500 gives 1000, which must lie within 1000 ± Marge.
        Assert.InRange(releves(1)(0) - releves(0)(1), 1000 - Marge, 1000 + Marge)
    End Sub

    <Fact>
    Public Sub MirrorLockUp_PulsesThenWaitsBeforeEachExposure()
        Demarrer(Camera)
        Sur(Sub() fenetre.CheckMiroir.Checked = True)
        ' 2000 is inside the allowed range, so the box keeps it.
        Assert.Equal("2000", Attente("2000"))
        Ligne(1, "1", "300", "Millisecondes", "0")
        Vider(2)

        Sur(Sub() fenetre.Start.PerformClick())
        Deroulement()
        ' The 500 ms mirror pulse comes first, then the 300 ms frame, with the 2000 ms mirror wait
        ' between them.
        Dim releves = Durees(500, 300)
        Assert.InRange(releves(1)(0) - releves(0)(1), 2000 - Marge, 2000 + Marge)
        Assert.Equal("2000", Registry.GetValue(Cle, "Attente miroir", Nothing))
        Assert.True(CBool(Registry.GetValue(Cle, "Miroir", Nothing)))
    End Sub

    <Theory>
    <InlineData("500", "1000", "1000")>
    <InlineData("20000", "10000", "10000")>
    <InlineData("abc", "1000", "3000")>
    Public Sub MirrorWait_IsClampedAndNonNumericTextResetsTheBox(saisie As String, affiche As String, enregistre As String)
        Demarrer(Camera, miroir:=True)
        ' Saves a known value first, so the test can see that non-numeric input leaves 3000 in the
        ' registry.
        Attente("3000")

        ' 500 is raised to 1000 and 20000 is lowered to 10000, both shown and saved. For abc the
        ' box shows 1000 while the registry keeps 3000.
        Assert.Equal(affiche, Attente(saisie))
        Assert.Equal(enregistre, Registry.GetValue(Cle, "Attente miroir", Nothing))
    End Sub

    <Fact>
    Public Sub Stop_CutsTheExposureUnlocksTheFormAndTheNextStartRunsAnew()
        Demarrer(Camera)
        ' A 5 s frame, so an exposure cut after about half a second is clearly shorter than a full
        ' one.
        Ligne(1, "1", "5", "Secondes", "0")
        Vider(2)
        Sur(Sub() fenetre.Start.PerformClick())
        Attendre(Function() Invites().Any())
        Repondre(Invites().First())
        Attendre(Function() Lire(Function() fenetre.PoseEnCours.Text) = "IM1 1 / 1")
        Thread.Sleep(500)

        ' Stop must close the shutter: the single logged exposure must last at most 1000 ms.
        Sur(Sub() fenetre.Arreter.PerformClick())
        Dim coupee = Poses().Single()
        Assert.InRange(coupee(1) - coupee(0), 0, 1000)
        Assert.True(Lire(Function() fenetre.Start.Enabled AndAlso fenetre.GroupPoses.Enabled AndAlso Not fenetre.Arreter.Enabled))

        ' Starting again must run a fresh series, beginning with its first prompt and frame. The
        ' last logged exposure is the new 300 ms one.
        Ligne(1, "1", "300", "Millisecondes", "0")
        Sur(Sub() fenetre.Start.PerformClick())
        Assert.Equal("Poses IMAGE|IM1 1 / 1", Deroulement())
        Dim relancee = Poses().Last()
        Assert.InRange(relancee(1) - relancee(0), 300 - Marge, 300 + Marge)
    End Sub

    <Fact>
    Public Sub NightMode_TurnsTheFormBlackAndRedAndIsSaved()
        Demarrer(Camera)

        Sur(Sub() fenetre.CheckNuit.Checked = True)
        ' Every direct child control must be red on black, not just the form.
        Assert.True(Lire(Function() fenetre.BackColor = Color.Black AndAlso fenetre.Controls.Cast(Of Control)().All(Function(c) c.BackColor = Color.Black AndAlso c.ForeColor = Color.Red)))
        Assert.True(CBool(Registry.GetValue(Cle, "Mode Nuit", Nothing)))

        Sur(Sub() fenetre.CheckNuit.Checked = False)
        ' Unchecking restores the system colours, checked on the form and on the rows group.
        Assert.True(Lire(Function() fenetre.BackColor = SystemColors.Control AndAlso fenetre.GroupPoses.ForeColor = SystemColors.ControlText))
        Assert.False(CBool(Registry.GetValue(Cle, "Mode Nuit", Nothing)))
    End Sub

    ' Writes the saved settings, then starts the window. With no port, none is saved.
    Private Sub Demarrer(port As String, Optional nuit As Boolean = False, Optional miroir As Boolean = False)
        ' False means no error is raised when the key is absent.
        Registry.CurrentUser.DeleteSubKeyTree("Software\MiteZo\EOS Remote Controler", False)
        If port IsNot Nothing Then Registry.SetValue(Cle, "PortCom", port)
        Registry.SetValue(Cle, "Mode Nuit", nuit)
        Registry.SetValue(Cle, "Miroir", miroir)
        Ouvrir()
    End Sub

    ' Shows a new Fenetre on its own UI thread, as My.Application does, and waits until it is shown.
    Private Sub Ouvrir()
        ' The Shown handler sets this, so the test waits until the form is actually on screen.
        Dim montree As New ManualResetEvent(False)
        Dim ui As New Thread(Sub()
                                 fenetre = New Fenetre()
                                 AddHandler fenetre.Shown, Sub() montree.Set()
                                 ' Runs the message loop on this thread until the form closes.
                                 Application.Run(fenetre)
                             End Sub)
        ' WinForms needs a single-threaded apartment for its UI thread.
        ui.SetApartmentState(ApartmentState.STA)
        ' A background thread, so a window left open cannot keep the test process running.
        ui.IsBackground = True
        ui.Start()
        ' The test fails if the form is not shown within 20 s.
        Assert.True(montree.WaitOne(20000))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Open message boxes are answered first, so the Invoke below is not left waiting behind a
        ' modal box.
        For Each invite In Invites()
            Repondre(invite)
        Next
        Sur(Sub()
                ' A run still in progress is stopped before the window closes.
                If fenetre.Arreter.Enabled Then fenetre.Arreter.PerformClick()
                fenetre.Close()
            End Sub)
    End Sub

    Private Sub Sur(action As Action)
        fenetre.Invoke(action)
    End Sub

    Private Function Lire(Of T)(valeur As Func(Of T)) As T
        ' Invoke returns Object, and the cast turns it back into T.
        Return CType(fenetre.Invoke(valeur), T)
    End Function

    Private Function Champ(nom As String) As String
        ' Row fields are found by name inside GroupPoses, for example S1_Intervalle3 for row 3.
        Return Lire(Function() fenetre.GroupPoses.Controls(nom).Text)
    End Function

    Private Sub Ligne(rang As Integer, nombre As String, duree As String, unite As String, intervalle As String, Optional darks As String = "0")
        Sur(Sub()
                fenetre.GroupPoses.Controls("S1_NbPoses" & rang).Text = nombre
                fenetre.GroupPoses.Controls("S1_DureePoses" & rang).Text = duree
                fenetre.GroupPoses.Controls("S1_Combotemps" & rang).Text = unite
                fenetre.GroupPoses.Controls("S1_Intervalle" & rang).Text = intervalle
                fenetre.GroupPoses.Controls("S1_Darks" & rang).Text = darks
            End Sub)
    End Sub

    ' Empties the rows from this one on, with no interval, so that they cost no time.
    Private Sub Vider(premier As Integer)
        For rang = premier To 4
            Ligne(rang, "0", "0", "Secondes", "0")
        Next
    End Sub

    ' Types the mirror wait and leaves the box, as a user does; returns what the box then shows.
    Private Function Attente(saisie As String) As String
        Sur(Sub()
                ' Moving the focus to another control makes the box lose it. Any handling on
                ' leaving the box therefore runs before the text is read back.
                fenetre.InterMiroir.Focus()
                fenetre.InterMiroir.Text = saisie
                fenetre.S1_NbPoses1.Focus()
            End Sub)
        Return Lire(Function() fenetre.InterMiroir.Text)
    End Function

    Private Sub Souris(evenement As String)
        ' OnMouseDown and OnMouseUp are protected members of Control, so they are reached by
        ' reflection. This raises the button's mouse events with the left button at 5,5.
        GetType(Control).GetMethod(evenement, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(fenetre.ShutterTest, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
    End Sub

    ' Holds Shutter Test down for the given time, then releases it.
    Private Sub Obturateur(millisecondes As Integer)
        Sur(Sub() Souris("OnMouseDown"))
        ' The sleep is on the test thread, so the UI thread stays free while the button is held.
        Thread.Sleep(millisecondes)
        Sur(Sub() Souris("OnMouseUp"))
    End Sub

    ' The message boxes on screen.
    Private Function Invites() As Form()
        Try
            ' Message boxes are picked by type name. Reading OpenForms from another thread can
            ' throw InvalidOperationException, and then this poll returns no boxes.
            Return Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.IsHandleCreated AndAlso f.Visible).ToArray()
        Catch ex As InvalidOperationException
            Return {}
        End Try
    End Function

    ' Answers a message box, as its OK button does, and returns its text.
    Private Function Repondre(invite As Form) As String
        ' The text is read from the box's private field msgbox_text before the box is closed.
        Dim texte = CStr(invite.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(invite))
        invite.Invoke(New MethodInvoker(AddressOf invite.Close))
        Return texte
    End Function

    ' Answers every prompt of the run in progress and notes in order the prompts and what
    ' PoseEnCours shows, until the run ends. Under Mono a message box disables the form, and so
    ' Arreter, while it is shown.
    Private Function Deroulement() As String
        Dim vus As New List(Of String)
        Dim affiche = ""
        Dim limite = Date.Now.AddSeconds(60)
        ' The run counts as ongoing while Arreter is enabled or a shown box has disabled the whole
        ' form. Polling stops after 60 s at most.
        Do While Lire(Function() fenetre.Arreter.Enabled OrElse Not fenetre.Enabled) AndAlso Date.Now < limite
            For Each invite In Invites()
                ' Only the text before the first colon is kept.
                vus.Add(Repondre(invite).Split(":"c)(0).Trim())
            Next
            Dim texte = Lire(Function() fenetre.PoseEnCours.Text).Trim()
            ' Consecutive repeats are skipped, so each change of PoseEnCours is recorded once.
            If texte <> "" AndAlso texte <> affiche Then vus.Add(texte)
            affiche = texte
            Thread.Sleep(10)
        Loop
        Return String.Join("|", vus)
    End Function

    Private Shared Sub Attendre(condition As Func(Of Boolean))
        Dim limite = Date.Now.AddSeconds(20)
        ' Returns after 20 s even if the condition is still false, and the caller's asserts then
        ' decide.
        Do Until condition() OrElse Date.Now > limite
            Thread.Sleep(10)
        Loop
    End Sub

    Private Shared Function LignesCamera() As String()
        Return If(File.Exists(JournalCamera), File.ReadAllLines(JournalCamera), {})
    End Function

    ' The exposures the camera stand-in recorded during this test: {opened, closed} in ms.
    Private Function Poses() As List(Of Double())
        Thread.Sleep(100)
        Return LignesCamera().Skip(posesAvant).Select(Function(texte)
                                                          Dim m = Regex.Match(texte, "opened (\S+) closed (\S+)")
                                                          ' Each line carries the opened and closed times as
                                                          ' TimeSpan text, and both are converted to
                                                          ' milliseconds.
                                                          Return {TimeSpan.Parse(m.Groups(1).Value).TotalMilliseconds, TimeSpan.Parse(m.Groups(2).Value).TotalMilliseconds}
                                                      End Function).ToList()
    End Function

    ' Checks that the camera recorded exposures of these lengths, in order, and returns them.
    Private Function Durees(ParamArray attendues As Double()) As List(Of Double())
        Dim releves = Poses()
        ' The count must match exactly. Each length, closed minus opened, must then lie within
        ' Marge; an expected 1000 accepts 800 to 1200.
        Assert.Equal(attendues.Length, releves.Count)
        For i = 0 To releves.Count - 1
            Assert.InRange(releves(i)(1) - releves(i)(0), attendues(i) - Marge, attendues(i) + Marge)
        Next
        Return releves
    End Function

End Class
