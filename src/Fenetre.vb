Imports System.IO.Ports
Imports System.Threading
Imports Microsoft.Win32

Public Class Fenetre

    ''' <summary>
    ''' The shutter is driven by the RTS line. Opening the port with RtsEnable set raises RTS, and
    ''' closing the port drops it. An exposure therefore lasts as long as the port stays open.
    ''' </summary>
    Dim comPort As New System.IO.Ports.SerialPort()
    Dim ThreadShoot As Thread

    Public Shared Sub Sleep(ByVal dwMilliseconds As Long)
        Thread.Sleep(dwMilliseconds)
    End Sub

    ' controle séquence
    Dim m_nombreposes As Integer
    Dim m_duree As Long
    Dim m_intervalle As Long
    Dim m_miroir As Boolean
    Dim m_attentemiroir As Long
    Dim m_Shooter As Boolean = False

    ' controle variables Registres
    Dim m_RegKey As String = "HKEY_CURRENT_USER\Software\MiteZo\EOS Remote Controler"
    Dim m_RegValCOMPort As String = "PortCom"
    Dim m_RegValNuit As String = "Mode Nuit"
    Dim m_RegValPoses As String = "NbPoses"
    Dim m_RegValDuree As String = "Duree"
    Dim m_RegValInter As String = "Intervalle"
    Dim m_RegValMiroir As String = "Miroir"
    Dim m_RegValAttMir As String = "Attente miroir"
    ''' <summary>
    ''' Bounds are 0..3, so this is 4x4. Row k holds series k+1. Columns are 0 count, 1 duration in
    ''' ms, 2 interval in ms, 3 dark count.
    ''' </summary>
    Dim m_array(3, 3) As Long

    Dim m_modenuit As Boolean
    Dim m_COMPort As String
    Dim m_grouperdarks As Boolean
    Dim m_blnimages, m_blndark, m_blnoffset, m_blnflat As Boolean
    Dim m_nboffset As Long
    Dim m_nbflat As Long

    Private Sub Fenetre_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Informations.Visible = False

        ' Exécution de la gestion du Shoot
        ThreadShoot = New Thread(AddressOf Shoot)
        ' Shoot loops forever, so the thread must be background or it would keep the process alive
        ' after the form closes.
        ThreadShoot.IsBackground = True
        ThreadShoot.Start()

        'Récupération des ports série
        SetPortNameValues(ComboPortCOM)

        ' With no serial port found, m_COMPort stays empty, which makes VerifStart disable Start.
        If ComboPortCOM.Items.Count > 0 Then

            'Récupération du port COM dans les registres
            m_COMPort = Registry.GetValue(m_RegKey, m_RegValCOMPort, "COM1")

            ' The registry value can exist but be empty, and that case falls back to "COM1" too.
            If m_COMPort = "" Then m_COMPort = "COM1"

            ' The value is written back so the key exists from the first launch.
            Registry.SetValue(m_RegKey, m_RegValCOMPort, m_COMPort)
            ComboPortCOM.Text = m_COMPort

            comPort.PortName = m_COMPort
            comPort.RtsEnable = True


        Else
            m_COMPort = ""
            ComboPortCOM.Text = m_COMPort

            ShutterTest.Enabled = False
            GroupPoses.Enabled = False
            ComboPortCOM.Enabled = False

        End If

        'Récupération du mode nuit dans les registres
        m_modenuit = CType(Registry.GetValue(m_RegKey, m_RegValNuit, False), Boolean)
        Registry.SetValue(m_RegKey, m_RegValNuit, m_modenuit)
        CheckNuit.Checked = m_modenuit

        'Récupération du mode miroir dans les registres
        m_miroir = CType(Registry.GetValue(m_RegKey, m_RegValMiroir, False), Boolean)
        Registry.SetValue(m_RegKey, m_RegValMiroir, m_miroir)
        CheckMiroir.Checked = m_miroir
        InterMiroir.Enabled = m_miroir


        'Récupération de l'intervalle entre les poses et incrémentation dans les registres
        m_attentemiroir = CType(Registry.GetValue(m_RegKey, m_RegValAttMir, 1000), Long)
        ' Forcer le temps d'attente si le mode miroir est ok
        If m_miroir = True Then m_attentemiroir = 1000 Else m_attentemiroir = 0
        ' The saved wait is replaced here: 1000 when the mirror option is on, 0 when it is off.
        Registry.SetValue(m_RegKey, m_RegValAttMir, m_attentemiroir)
        InterMiroir.Text = m_attentemiroir.ToString


        PoseEnCours.Text = " "
        PoseEnCours.Visible = False
        Arreter.Enabled = False
        Start.Enabled = True
        ' Intervals default to 1000 ms and units to "Secondes" on each launch. These values are
        ' not stored in the registry.
        S1_Intervalle1.Text = "1000"
        S1_Intervalle2.Text = "1000"
        S1_Intervalle3.Text = "1000"
        S1_Intervalle4.Text = "1000"
        S1_Combotemps1.Text = "Secondes"
        S1_Combotemps2.Text = "Secondes"
        S1_Combotemps3.Text = "Secondes"
        S1_Combotemps4.Text = "Secondes"

        gestionmodenuit()

        VerifStart()

    End Sub

    ' Fonction qui récupère les ports séries disponibles
    Private Sub SetPortNameValues(ByVal obj As Object)

        Dim port As String
        For Each port In System.IO.Ports.SerialPort.GetPortNames()

            CType(obj, ComboBox).Items.Add(port)
        Next port

    End Sub


    ''' <summary>
    ''' Returns False both when Close throws and when the port was already closed.
    ''' </summary>
    Private Function ClosePort() As Boolean
        ' Cette fonction ferme le port série.
        If comPort.IsOpen Then
            Try
                comPort.Close()
                Return True
            Catch ex As Exception
                Return False
            End Try
        End If
    End Function

    ''' <summary>
    ''' Returns False after showing the message when opening fails.
    ''' </summary>
    Private Function OpenPort() As Boolean
        ' Cette fonction ouvre la connection avec la platine via le port série
        Try
            ' Fermeture du port s'il était déjà ouvert
            If comPort.IsOpen Then
                comPort.Close()
            End If

            ' Ouverture du Port
            comPort.Open()
            Return True
        Catch ex As Exception
            MsgBox("Erreur, impossible d'accéder au port " & m_COMPort)
        End Try

    End Function

    ''' <summary>
    ''' PortName cannot be changed while the port is open, so the port is closed first.
    ''' </summary>
    Private Sub ComboPortCOM_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboPortCOM.SelectedIndexChanged
        ' Cette sub sauvegarde le port COM lorsque l'utilisateur en change.
        ClosePort()

        m_COMPort = ComboPortCOM.Text

        comPort.PortName = m_COMPort
        comPort.RtsEnable = True

        Registry.SetValue(m_RegKey, m_RegValCOMPort, m_COMPort)

    End Sub

    Private Sub Start_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Start.Click


        ' Initialisation des variables de Poses
        Dim temps As Long

        ' Lecture des données des textbox dans un tableau
        ' Tableau = array(N  , DP (Durée de pause en ms)  , TI (Temps d'intervalle entre les poses) , ND (nombre de Darks)
        ' Position de la pause 1 dans l'array

        Dim multiplicateurtemps = CInt(IIf(S1_Combotemps1.Text = "Secondes", 1000, IIf(S1_Combotemps1.Text = "Minutes", 60000, 1)))

        ' A failed TryParse stores 0, so an empty or non-numeric box disables that field rather
        ' than stopping the run.
        Long.TryParse(S1_NbPoses1.Text, m_array(0, 0))
        Long.TryParse(S1_DureePoses1.Text, temps)
        ' The unit box scales only the duration. "Secondes" is x1000, "Minutes" is x60000, and
        ' anything else, including "Millisecondes" or an empty box, is x1. For example, 2 with
        ' "Minutes" gives 120000 ms.
        m_array(0, 1) = temps * multiplicateurtemps
        ' The interval is not scaled and is always taken in ms.
        Long.TryParse(S1_Intervalle1.Text, m_array(0, 2))
        Long.TryParse(S1_Darks1.Text, m_array(0, 3))

        ' Position de la pause 2 dans l'array
        multiplicateurtemps = CInt(IIf(S1_Combotemps2.Text = "Secondes", 1000, IIf(S1_Combotemps2.Text = "Minutes", 60000, 1)))
        Long.TryParse(S1_NbPoses2.Text, m_array(1, 0))
        Long.TryParse(S1_DureePoses2.Text, temps)
        m_array(1, 1) = temps * multiplicateurtemps
        Long.TryParse(S1_Intervalle2.Text, m_array(1, 2))
        Long.TryParse(S1_Darks2.Text, m_array(1, 3))

        ' Position de la pause 3 dans l'array
        multiplicateurtemps = CInt(IIf(S1_Combotemps3.Text = "Secondes", 1000, IIf(S1_Combotemps3.Text = "Minutes", 60000, 1)))
        Long.TryParse(S1_NbPoses3.Text, m_array(2, 0))
        Long.TryParse(S1_DureePoses3.Text, temps)
        m_array(2, 1) = temps * multiplicateurtemps
        Long.TryParse(S1_Intervalle3.Text, m_array(2, 2))
        Long.TryParse(S1_Darks3.Text, m_array(2, 3))

        ' Position de la pause 4 dans l'array
        multiplicateurtemps = CInt(IIf(S1_Combotemps4.Text = "Secondes", 1000, IIf(S1_Combotemps4.Text = "Minutes", 60000, 1)))
        Long.TryParse(S1_NbPoses4.Text, m_array(3, 0))
        Long.TryParse(S1_DureePoses4.Text, temps)
        m_array(3, 1) = temps * multiplicateurtemps
        Long.TryParse(S1_Intervalle4.Text, m_array(3, 2))
        Long.TryParse(S1_Darks4.Text, m_array(3, 3))


        ' Détermination s'il y a des poses
        If (m_array(0, 0) + m_array(1, 0) + m_array(2, 0) + m_array(3, 0)) = 0 Then
            m_blnimages = False
        Else
            m_blnimages = True
        End If

        ' Détermination s'il y a des poses DARK en tout
        If (m_array(0, 3) + m_array(1, 3) + m_array(2, 3) + m_array(3, 3)) = 0 Then
            m_blndark = False
        Else
            m_blndark = True
        End If

        Long.TryParse(NbOFFSET.Text, m_nboffset)
        Long.TryParse(NbFLATS.Text, m_nbflat)

        ' A count of 0 or less skips that phase.
        If m_nboffset > 0 Then m_blnoffset = True Else m_blnoffset = False
        If m_nbflat > 0 Then m_blnflat = True Else m_blnflat = False

        ' Démarrage des opérations
        If VerifStart() Then
            Arreter.Enabled = True
            ComboPortCOM.Enabled = False
            GroupPoses.Enabled = False

            ' This flag is the only signal to Shoot, which polls it every 20 ms. Every m_ field
            ' Shoot reads must be set before it.
            m_Shooter = True

        End If

    End Sub

    Private Sub Arreter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Arreter.Click
        ' Cette sub n'arrête aucun thread, elle informe la gestion de Shoot qu'il faut arrêter suite au clic de l'utilisateur

        Start.Enabled = True
        Arreter.Enabled = False
        ComboPortCOM.Enabled = True
        GroupPoses.Enabled = True

        Informations.Text = "Informations"

        abort()

    End Sub

    Private Sub Shoot()
        Dim n As Integer = 0
        Dim duree, intervalle As Long
        Dim blnmiroir As Boolean = False
        Dim attentemiroir As Long = 0
        Dim dark As Long
        Dim blnModeatente As Boolean = False

        ' Ce sub global exécute en permanence la photo. Elle sort si Abort est appelé. 
        Do

            ' Vérifie que la photo peut être prise. Cela permet de repartir imédiatement s'il y a une nouvelle série de photo
            If m_Shooter And blnModeatente = False Then


                ' Shoot runs on its own thread, so the controls are changed through the form's thread.
                Me.Invoke(New MethodInvoker(Sub()
                                                PoseEnCours.Visible = True
                                                Start.Enabled = False
                                                Start.Refresh()
                                            End Sub))

                ' Réaffectation des variables dans des locales
                blnmiroir = m_miroir
                ' The mirror settings are copied once per run, so changing them mid-run only
                ' affects the next run.
                attentemiroir = m_attentemiroir

                ' Démarrer les poses

                If m_blnimages Then

                    ' The message box blocks this thread until OK is clicked, and no timing starts
                    ' before that.
                    MessageBox.Show("Poses IMAGE : mettez votre APN en mode 'M' et le temps de pose sur 'blub'. Cliquez sur OK pour commencer")

                    For k As Integer = 0 To 3
                        ' Affectation des valeurs
                        n = m_array(k, 0)
                        duree = m_array(k, 1)
                        intervalle = m_array(k, 2)
                        dark = m_array(k, 3)

                        ' The interval is slept once before every series, even a series with a
                        ' count of 0.
                        Sleep(intervalle)

                        ' A series runs only if both its count and its duration are above zero.
                        If n > 0 And duree > 0 Then

                            ' Lancement des poses Images
                            For i As Integer = 1 To n
                                Me.Invoke(New MethodInvoker(Sub()
                                                                PoseEnCours.Text = "IM" & (k + 1).ToString & " " & i.ToString & " / " & n.ToString
                                                                PoseEnCours.Refresh()
                                                                Informations.Text = n.ToString & " / " & duree.ToString & " / " & intervalle.ToString
                                                            End Sub))


                                ' With the mirror option, a 500 ms pulse comes first, then an
                                ' attentemiroir wait, then the real exposure.
                                If blnmiroir Then
                                    OpenPort()
                                    Sleep(500)
                                    ClosePort()
                                    Sleep(attentemiroir)
                                End If

                                OpenPort()
                                ' Each image costs duree plus intervalle, plus 500 + attentemiroir
                                ' when the mirror option is set. For example, 10 frames of 30 s
                                ' with a 1000 ms interval and a 1000 ms mirror wait give 10 x
                                ' 32500 ms, plus the leading 1000 ms, for 326 s in total.
                                Sleep(duree)
                                ClosePort()
                                Sleep(intervalle)
                            Next

                        End If

                        ' The checkbox is read live. When it is unchecked, the darks for series k
                        ' follow its images directly, using the same duration and interval.
                        If CheckGroupDark.Checked = False Then
                            ' Lancement des poses Darks
                            If dark > 0 And duree > 0 Then

                                MessageBox.Show("Poses DARK : obturez votre objectif / télescope. Cliquez sur OK pour commencer")

                                For i As Integer = 1 To dark

                                    Me.Invoke(New MethodInvoker(Sub()
                                                                    PoseEnCours.Text = "DK" & (k + 1).ToString & " " & i.ToString & " / " & dark.ToString
                                                                    PoseEnCours.Refresh()
                                                                End Sub))

                                    If blnmiroir Then
                                        OpenPort()
                                        Sleep(500)
                                        ClosePort()
                                        Sleep(attentemiroir)
                                    End If

                                    OpenPort()
                                    Sleep(duree)
                                    ClosePort()
                                    Sleep(intervalle)

                                Next

                            End If
                        End If
                    Next

                End If

                ' Lancement des poses dark
                If m_blndark And CheckGroupDark.Checked = True Then

                    ' Grouped darks run after all image series, behind one prompt. They also run
                    ' when no images are set.
                    MessageBox.Show("Poses DARK : obturez votre objectif / télescope. Cliquez sur OK pour commencer")

                    For k As Integer = 0 To 3
                        ' Affectation des valeurs
                        duree = m_array(k, 1)
                        intervalle = m_array(k, 2)
                        dark = m_array(k, 3)

                        ' As with images, each series' interval is slept even when that series has
                        ' no darks.
                        Sleep(intervalle)

                        ' Lancement des poses Darks
                        If dark > 0 And duree > 0 Then

                            For i As Integer = 1 To dark

                                Me.Invoke(New MethodInvoker(Sub()
                                                                PoseEnCours.Text = "DK" & (k + 1).ToString & " " & i.ToString & " / " & dark.ToString
                                                                PoseEnCours.Refresh()
                                                            End Sub))

                                If blnmiroir Then
                                    OpenPort()
                                    Sleep(500)
                                    ClosePort()
                                    Sleep(attentemiroir)
                                End If

                                OpenPort()
                                Sleep(duree)
                                ClosePort()
                                Sleep(intervalle)

                            Next

                        End If

                    Next

                End If

                ' Si la case Offset a été cochée et si la case du nombre d'offsets est la valeur >0 alors lancer les opérations
                If m_blnoffset = True Then

                    MessageBox.Show("Poses OFFSET : obturez votre objectif et placez le temps de pose manuellement au minimum sur votre APN. Cliquez sur OK pour commencer")

                    ' Offsets use fixed timing: a 500 ms pulse and a 1000 ms gap. Their mirror
                    ' wait is a fixed 500 ms, not attentemiroir.
                    For i As Integer = 1 To m_nboffset

                        Me.Invoke(New MethodInvoker(Sub() PoseEnCours.Text = "OF " & i.ToString & " / " & m_nboffset.ToString))

                        If blnmiroir Then
                            OpenPort()
                            Sleep(500)
                            ClosePort()
                            Sleep(500)
                        End If

                        OpenPort()
                        Sleep(500)
                        ClosePort()
                        Sleep(1000)

                    Next
                End If

                ' Si la case FLAT a été cochée et si la case du nombre de FLAT est la valeur >0 alors lancer les opérations
                If m_blnflat = True Then

                    MessageBox.Show("Poses FLAT : placez votre boîte à Flats sur l'objectif et réglez votre temps de pose. Cliquez sur OK pour commencer")

                    ' Flats use the same fixed timing as offsets, and the exposure is set on the
                    ' camera.
                    For i As Integer = 1 To m_nbflat

                        Me.Invoke(New MethodInvoker(Sub() PoseEnCours.Text = "FL " & i.ToString & " / " & m_nbflat.ToString))

                        If blnmiroir Then
                            OpenPort()
                            Sleep(500)
                            ClosePort()
                            Sleep(500)
                        End If

                        OpenPort()
                        Sleep(500)
                        ClosePort()
                        Sleep(1000)

                    Next
                End If


                ' remise à l'état iniitial
                m_Shooter = False
                ' After the run the loop goes back to polling m_Shooter, so the next Start begins
                ' immediately.
                Me.Invoke(New MethodInvoker(Sub()
                                                Start.Enabled = True
                                                Arreter.Enabled = False
                                                ComboPortCOM.Enabled = True
                                                GroupPoses.Enabled = True
                                                PoseEnCours.Text = ""
                                                PoseEnCours.Visible = False


                                                Informations.Text = "Informations"
                                            End Sub))


            Else


                ' Ce sleep permet au reste du programme de bénéficier du temps CPU, c'est pas beau mais ça marche
                Sleep(20)

            End If


        Loop
    End Sub

    ''' <summary>
    ''' Start is enabled only when a port name is set, and the result is returned so callers can
    ''' gate on it.
    ''' </summary>
    Private Function VerifStart() As Boolean
        Start.Enabled = Not (m_COMPort = "")
        Return Start.Enabled
    End Function

    Public Sub abort()
        ' Abort comes before ClosePort so the shooting thread cannot reopen the port after it has
        ' been closed. Closing the port drops RTS, which ends any exposure in progress.
        ThreadShoot.Abort(0)
        ClosePort()
        m_Shooter = False
        PoseEnCours.Text = ""
        PoseEnCours.Visible = False

        ' A thread that has been aborted cannot be restarted, so a new one is created. It waits
        ' for the next Start.
        ThreadShoot = New Thread(AddressOf Shoot)
        ThreadShoot.IsBackground = True
        ThreadShoot.Start()

    End Sub

    Private Sub CheckMiroir_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckMiroir.CheckedChanged

        ' récup de l'état de la case miroir et sauvegarde dans les registres
        m_miroir = CheckMiroir.Checked
        InterMiroir.Enabled = m_miroir
        Registry.SetValue(m_RegKey, m_RegValMiroir, m_miroir)

        ' actualisation du temps d'attente si la case miroir est cochée
        If m_miroir Then
            ' Checking the box resets the wait to 1000. Unchecking shows 0, but the old value
            ' stays in m_attentemiroir, unused while the mirror option is off.
            m_attentemiroir = 1000
            InterMiroir.Text = m_attentemiroir.ToString
        Else
            InterMiroir.Text = "0"
        End If


    End Sub


    Private Sub InterMiroir_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InterMiroir.Validated

        Dim attentemiroir As Integer

        ' Cette sub passe l'intervalle de temps en ms entre la mise en rage du miroir et l'ouverture du shutter
        If Integer.TryParse(InterMiroir.Text, attentemiroir) Then

            ' The wait is clamped to 1000..10000 ms. For example, 500 becomes 1000 and 20000
            ' becomes 10000.
            If attentemiroir > 10000 Then
                attentemiroir = 10000

            ElseIf attentemiroir < 1000 Then
                attentemiroir = 1000

            End If

            InterMiroir.Text = attentemiroir
            m_attentemiroir = attentemiroir
            Registry.SetValue(m_RegKey, m_RegValAttMir, m_attentemiroir)

        Else
            ' Non-numeric text only resets the box. m_attentemiroir and the registry keep their
            ' previous value.
            InterMiroir.Text = "1000"
        End If


    End Sub

    Private Sub CheckNuit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckNuit.CheckedChanged

        m_modenuit = CheckNuit.Checked
        Registry.SetValue(m_RegKey, m_RegValNuit, m_modenuit)
        gestionmodenuit()

    End Sub

    Private Sub gestionmodenuit()

        Dim i As Integer

        If m_modenuit Then

            ' Colorie la form et tous les composants en MODE NUIT

            BackColor = Color.Black

            ' Only the form's direct children are recoloured here.
            For i = 0 To Me.Controls.Count - 1
                Me.Controls(i).BackColor = Color.Black
                Me.Controls(i).ForeColor = Color.Red

            Next

        Else

            ' Colorie la form et tous les composants en MODE JOUR

            BackColor = Color.FromName(KnownColor.Control.ToString)

            For i = 0 To Me.Controls.Count - 1
                Me.Controls(i).BackColor = Color.FromName(KnownColor.Control.ToString)
                Me.Controls(i).ForeColor = Color.FromName(KnownColor.ControlText.ToString)
            Next

        End If

        ' PoseEnCours stays red on black in both modes.
        PoseEnCours.ForeColor = Color.Red
        PoseEnCours.BackColor = Color.Black
    End Sub

    ''' <summary>
    ''' The shutter stays open for as long as the button is held down.
    ''' </summary>
    Private Sub ShutterTest_MouseDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShutterTest.MouseDown
        ' Cette sub active le Shutter quand le bouton est pressé

        If comPort.IsOpen = False Then
            OpenPort()
        End If

    End Sub

    Private Sub ShutterTest_Mouseup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShutterTest.MouseUp
        ' Cette sub désactive le shutter lorsque le bouton n'est plus pressé

        If comPort.IsOpen Then
            ClosePort()
        End If

    End Sub

    Private Sub CheckGroupDark_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckGroupDark.CheckedChanged
        m_grouperdarks = CheckGroupDark.Checked
    End Sub

End Class
