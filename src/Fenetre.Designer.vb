<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Fenetre
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Fenetre))
        Me.ComboPortCOM = New System.Windows.Forms.ComboBox
        Me.Start = New System.Windows.Forms.Button
        Me.Arreter = New System.Windows.Forms.Button
        Me.LabPortSerie = New System.Windows.Forms.Label
        Me.GroupPoses = New System.Windows.Forms.GroupBox
        Me.CheckGroupDark = New System.Windows.Forms.CheckBox
        Me.S1_Darks4 = New System.Windows.Forms.TextBox
        Me.S1_Darks3 = New System.Windows.Forms.TextBox
        Me.S1_Darks2 = New System.Windows.Forms.TextBox
        Me.S1_Darks1 = New System.Windows.Forms.TextBox
        Me.Darks = New System.Windows.Forms.Label
        Me.Labms = New System.Windows.Forms.Label
        Me.InterMiroir = New System.Windows.Forms.TextBox
        Me.S1_NbPoses4 = New System.Windows.Forms.TextBox
        Me.Labmiroir = New System.Windows.Forms.Label
        Me.S1_DureePoses4 = New System.Windows.Forms.TextBox
        Me.CheckMiroir = New System.Windows.Forms.CheckBox
        Me.S1_Intervalle4 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.S1_NbPoses3 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.S1_DureePoses3 = New System.Windows.Forms.TextBox
        Me.S1_Combotemps1 = New System.Windows.Forms.ComboBox
        Me.S1_Intervalle3 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.S1_NbPoses2 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.S1_DureePoses2 = New System.Windows.Forms.TextBox
        Me.S1_Combotemps2 = New System.Windows.Forms.ComboBox
        Me.S1_Intervalle2 = New System.Windows.Forms.TextBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.S1_NbPoses1 = New System.Windows.Forms.TextBox
        Me.S1_Combotemps3 = New System.Windows.Forms.ComboBox
        Me.S1_DureePoses1 = New System.Windows.Forms.TextBox
        Me.Label41 = New System.Windows.Forms.Label
        Me.S1_Intervalle1 = New System.Windows.Forms.TextBox
        Me.S1_Combotemps4 = New System.Windows.Forms.ComboBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.PoseEnCours = New System.Windows.Forms.TextBox
        Me.Labcopy = New System.Windows.Forms.Label
        Me.CheckNuit = New System.Windows.Forms.CheckBox
        Me.ShutterTest = New System.Windows.Forms.Button
        Me.Informations = New System.Windows.Forms.Label
        Me.LabOffset = New System.Windows.Forms.Label
        Me.NbOFFSET = New System.Windows.Forms.TextBox
        Me.NbFLATS = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.GroupPoses.SuspendLayout()
        Me.SuspendLayout()
        '
        'ComboPortCOM
        '
        Me.ComboPortCOM.FormattingEnabled = True
        Me.ComboPortCOM.Location = New System.Drawing.Point(71, 24)
        Me.ComboPortCOM.Name = "ComboPortCOM"
        Me.ComboPortCOM.Size = New System.Drawing.Size(74, 21)
        Me.ComboPortCOM.TabIndex = 0
        '
        'Start
        '
        Me.Start.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Start.Location = New System.Drawing.Point(311, 289)
        Me.Start.Name = "Start"
        Me.Start.Size = New System.Drawing.Size(136, 53)
        Me.Start.TabIndex = 1
        Me.Start.Text = "Démarrer !"
        Me.Start.UseVisualStyleBackColor = True
        '
        'Arreter
        '
        Me.Arreter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Arreter.Location = New System.Drawing.Point(453, 289)
        Me.Arreter.Name = "Arreter"
        Me.Arreter.Size = New System.Drawing.Size(135, 52)
        Me.Arreter.TabIndex = 4
        Me.Arreter.Text = "Arreter !"
        Me.Arreter.UseVisualStyleBackColor = True
        '
        'LabPortSerie
        '
        Me.LabPortSerie.AutoSize = True
        Me.LabPortSerie.Location = New System.Drawing.Point(12, 27)
        Me.LabPortSerie.Name = "LabPortSerie"
        Me.LabPortSerie.Size = New System.Drawing.Size(53, 13)
        Me.LabPortSerie.TabIndex = 5
        Me.LabPortSerie.Text = "Port Série"
        '
        'GroupPoses
        '
        Me.GroupPoses.Controls.Add(Me.Label5)
        Me.GroupPoses.Controls.Add(Me.NbFLATS)
        Me.GroupPoses.Controls.Add(Me.NbOFFSET)
        Me.GroupPoses.Controls.Add(Me.LabOffset)
        Me.GroupPoses.Controls.Add(Me.CheckGroupDark)
        Me.GroupPoses.Controls.Add(Me.S1_Darks4)
        Me.GroupPoses.Controls.Add(Me.S1_Darks3)
        Me.GroupPoses.Controls.Add(Me.S1_Darks2)
        Me.GroupPoses.Controls.Add(Me.S1_Darks1)
        Me.GroupPoses.Controls.Add(Me.Darks)
        Me.GroupPoses.Controls.Add(Me.Labms)
        Me.GroupPoses.Controls.Add(Me.InterMiroir)
        Me.GroupPoses.Controls.Add(Me.S1_NbPoses4)
        Me.GroupPoses.Controls.Add(Me.Labmiroir)
        Me.GroupPoses.Controls.Add(Me.S1_DureePoses4)
        Me.GroupPoses.Controls.Add(Me.CheckMiroir)
        Me.GroupPoses.Controls.Add(Me.S1_Intervalle4)
        Me.GroupPoses.Controls.Add(Me.Label2)
        Me.GroupPoses.Controls.Add(Me.S1_NbPoses3)
        Me.GroupPoses.Controls.Add(Me.Label4)
        Me.GroupPoses.Controls.Add(Me.S1_DureePoses3)
        Me.GroupPoses.Controls.Add(Me.S1_Combotemps1)
        Me.GroupPoses.Controls.Add(Me.S1_Intervalle3)
        Me.GroupPoses.Controls.Add(Me.Label3)
        Me.GroupPoses.Controls.Add(Me.S1_NbPoses2)
        Me.GroupPoses.Controls.Add(Me.Label1)
        Me.GroupPoses.Controls.Add(Me.S1_DureePoses2)
        Me.GroupPoses.Controls.Add(Me.S1_Combotemps2)
        Me.GroupPoses.Controls.Add(Me.S1_Intervalle2)
        Me.GroupPoses.Controls.Add(Me.Label40)
        Me.GroupPoses.Controls.Add(Me.S1_NbPoses1)
        Me.GroupPoses.Controls.Add(Me.S1_Combotemps3)
        Me.GroupPoses.Controls.Add(Me.S1_DureePoses1)
        Me.GroupPoses.Controls.Add(Me.Label41)
        Me.GroupPoses.Controls.Add(Me.S1_Intervalle1)
        Me.GroupPoses.Controls.Add(Me.S1_Combotemps4)
        Me.GroupPoses.Controls.Add(Me.Label42)
        Me.GroupPoses.Location = New System.Drawing.Point(13, 54)
        Me.GroupPoses.Name = "GroupPoses"
        Me.GroupPoses.Size = New System.Drawing.Size(575, 229)
        Me.GroupPoses.TabIndex = 6
        Me.GroupPoses.TabStop = False
        Me.GroupPoses.Text = "Gestion des poses"
        '
        'CheckGroupDark
        '
        Me.CheckGroupDark.AutoSize = True
        Me.CheckGroupDark.Location = New System.Drawing.Point(424, 167)
        Me.CheckGroupDark.Name = "CheckGroupDark"
        Me.CheckGroupDark.Size = New System.Drawing.Size(145, 17)
        Me.CheckGroupDark.TabIndex = 39
        Me.CheckGroupDark.Text = "Grouper les Darks à la fin"
        Me.CheckGroupDark.UseVisualStyleBackColor = True
        '
        'S1_Darks4
        '
        Me.S1_Darks4.Location = New System.Drawing.Point(513, 141)
        Me.S1_Darks4.Name = "S1_Darks4"
        Me.S1_Darks4.Size = New System.Drawing.Size(56, 20)
        Me.S1_Darks4.TabIndex = 38
        Me.S1_Darks4.Text = "0"
        Me.S1_Darks4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'S1_Darks3
        '
        Me.S1_Darks3.Location = New System.Drawing.Point(513, 115)
        Me.S1_Darks3.Name = "S1_Darks3"
        Me.S1_Darks3.Size = New System.Drawing.Size(56, 20)
        Me.S1_Darks3.TabIndex = 37
        Me.S1_Darks3.Text = "0"
        Me.S1_Darks3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'S1_Darks2
        '
        Me.S1_Darks2.Location = New System.Drawing.Point(513, 89)
        Me.S1_Darks2.Name = "S1_Darks2"
        Me.S1_Darks2.Size = New System.Drawing.Size(56, 20)
        Me.S1_Darks2.TabIndex = 36
        Me.S1_Darks2.Text = "0"
        Me.S1_Darks2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'S1_Darks1
        '
        Me.S1_Darks1.Location = New System.Drawing.Point(513, 63)
        Me.S1_Darks1.Name = "S1_Darks1"
        Me.S1_Darks1.Size = New System.Drawing.Size(56, 20)
        Me.S1_Darks1.TabIndex = 35
        Me.S1_Darks1.Text = "0"
        Me.S1_Darks1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Darks
        '
        Me.Darks.AutoSize = True
        Me.Darks.Location = New System.Drawing.Point(519, 47)
        Me.Darks.Name = "Darks"
        Me.Darks.Size = New System.Drawing.Size(35, 13)
        Me.Darks.TabIndex = 34
        Me.Darks.Text = "Darks"
        '
        'Labms
        '
        Me.Labms.AutoSize = True
        Me.Labms.Location = New System.Drawing.Point(264, 17)
        Me.Labms.Name = "Labms"
        Me.Labms.Size = New System.Drawing.Size(32, 13)
        Me.Labms.TabIndex = 8
        Me.Labms.Text = "( ms )"
        '
        'InterMiroir
        '
        Me.InterMiroir.Location = New System.Drawing.Point(163, 13)
        Me.InterMiroir.Name = "InterMiroir"
        Me.InterMiroir.Size = New System.Drawing.Size(95, 20)
        Me.InterMiroir.TabIndex = 7
        Me.InterMiroir.Text = "0"
        Me.InterMiroir.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'S1_NbPoses4
        '
        Me.S1_NbPoses4.Location = New System.Drawing.Point(13, 141)
        Me.S1_NbPoses4.Name = "S1_NbPoses4"
        Me.S1_NbPoses4.Size = New System.Drawing.Size(116, 20)
        Me.S1_NbPoses4.TabIndex = 29
        Me.S1_NbPoses4.Text = "0"
        Me.S1_NbPoses4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Labmiroir
        '
        Me.Labmiroir.AutoSize = True
        Me.Labmiroir.Location = New System.Drawing.Point(6, 16)
        Me.Labmiroir.Name = "Labmiroir"
        Me.Labmiroir.Size = New System.Drawing.Size(136, 13)
        Me.Labmiroir.TabIndex = 6
        Me.Labmiroir.Text = "Relève miroir indépendante"
        '
        'S1_DureePoses4
        '
        Me.S1_DureePoses4.Location = New System.Drawing.Point(135, 141)
        Me.S1_DureePoses4.Name = "S1_DureePoses4"
        Me.S1_DureePoses4.Size = New System.Drawing.Size(116, 20)
        Me.S1_DureePoses4.TabIndex = 30
        Me.S1_DureePoses4.Text = "0"
        Me.S1_DureePoses4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckMiroir
        '
        Me.CheckMiroir.AutoSize = True
        Me.CheckMiroir.Location = New System.Drawing.Point(142, 16)
        Me.CheckMiroir.Name = "CheckMiroir"
        Me.CheckMiroir.Size = New System.Drawing.Size(15, 14)
        Me.CheckMiroir.TabIndex = 5
        Me.CheckMiroir.UseVisualStyleBackColor = True
        '
        'S1_Intervalle4
        '
        Me.S1_Intervalle4.Location = New System.Drawing.Point(353, 141)
        Me.S1_Intervalle4.Name = "S1_Intervalle4"
        Me.S1_Intervalle4.Size = New System.Drawing.Size(116, 20)
        Me.S1_Intervalle4.TabIndex = 33
        Me.S1_Intervalle4.Text = "0"
        Me.S1_Intervalle4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(25, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Nombre de poses"
        '
        'S1_NbPoses3
        '
        Me.S1_NbPoses3.Location = New System.Drawing.Point(13, 115)
        Me.S1_NbPoses3.Name = "S1_NbPoses3"
        Me.S1_NbPoses3.Size = New System.Drawing.Size(116, 20)
        Me.S1_NbPoses3.TabIndex = 24
        Me.S1_NbPoses3.Text = "0"
        Me.S1_NbPoses3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(157, 47)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 13)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Temps de pose"
        '
        'S1_DureePoses3
        '
        Me.S1_DureePoses3.Location = New System.Drawing.Point(135, 115)
        Me.S1_DureePoses3.Name = "S1_DureePoses3"
        Me.S1_DureePoses3.Size = New System.Drawing.Size(116, 20)
        Me.S1_DureePoses3.TabIndex = 25
        Me.S1_DureePoses3.Text = "0"
        Me.S1_DureePoses3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'S1_Combotemps1
        '
        Me.S1_Combotemps1.FormattingEnabled = True
        Me.S1_Combotemps1.Items.AddRange(New Object() {"Millisecondes", "Secondes", "Minutes"})
        Me.S1_Combotemps1.Location = New System.Drawing.Point(257, 63)
        Me.S1_Combotemps1.Name = "S1_Combotemps1"
        Me.S1_Combotemps1.Size = New System.Drawing.Size(90, 21)
        Me.S1_Combotemps1.TabIndex = 14
        '
        'S1_Intervalle3
        '
        Me.S1_Intervalle3.Location = New System.Drawing.Point(353, 115)
        Me.S1_Intervalle3.Name = "S1_Intervalle3"
        Me.S1_Intervalle3.Size = New System.Drawing.Size(116, 20)
        Me.S1_Intervalle3.TabIndex = 28
        Me.S1_Intervalle3.Text = "0"
        Me.S1_Intervalle3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(350, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(124, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Intervalle entre les poses"
        '
        'S1_NbPoses2
        '
        Me.S1_NbPoses2.Location = New System.Drawing.Point(13, 89)
        Me.S1_NbPoses2.Name = "S1_NbPoses2"
        Me.S1_NbPoses2.Size = New System.Drawing.Size(116, 20)
        Me.S1_NbPoses2.TabIndex = 19
        Me.S1_NbPoses2.Text = "0"
        Me.S1_NbPoses2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(475, 66)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "( ms )"
        '
        'S1_DureePoses2
        '
        Me.S1_DureePoses2.Location = New System.Drawing.Point(135, 89)
        Me.S1_DureePoses2.Name = "S1_DureePoses2"
        Me.S1_DureePoses2.Size = New System.Drawing.Size(116, 20)
        Me.S1_DureePoses2.TabIndex = 20
        Me.S1_DureePoses2.Text = "0"
        Me.S1_DureePoses2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'S1_Combotemps2
        '
        Me.S1_Combotemps2.FormattingEnabled = True
        Me.S1_Combotemps2.Items.AddRange(New Object() {"Millisecondes", "Secondes", "Minutes"})
        Me.S1_Combotemps2.Location = New System.Drawing.Point(257, 89)
        Me.S1_Combotemps2.Name = "S1_Combotemps2"
        Me.S1_Combotemps2.Size = New System.Drawing.Size(90, 21)
        Me.S1_Combotemps2.TabIndex = 21
        '
        'S1_Intervalle2
        '
        Me.S1_Intervalle2.Location = New System.Drawing.Point(353, 89)
        Me.S1_Intervalle2.Name = "S1_Intervalle2"
        Me.S1_Intervalle2.Size = New System.Drawing.Size(116, 20)
        Me.S1_Intervalle2.TabIndex = 23
        Me.S1_Intervalle2.Text = "0"
        Me.S1_Intervalle2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(475, 92)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(32, 13)
        Me.Label40.TabIndex = 22
        Me.Label40.Text = "( ms )"
        '
        'S1_NbPoses1
        '
        Me.S1_NbPoses1.Location = New System.Drawing.Point(13, 63)
        Me.S1_NbPoses1.Name = "S1_NbPoses1"
        Me.S1_NbPoses1.Size = New System.Drawing.Size(116, 20)
        Me.S1_NbPoses1.TabIndex = 11
        Me.S1_NbPoses1.Text = "0"
        Me.S1_NbPoses1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'S1_Combotemps3
        '
        Me.S1_Combotemps3.FormattingEnabled = True
        Me.S1_Combotemps3.Items.AddRange(New Object() {"Millisecondes", "Secondes", "Minutes"})
        Me.S1_Combotemps3.Location = New System.Drawing.Point(257, 115)
        Me.S1_Combotemps3.Name = "S1_Combotemps3"
        Me.S1_Combotemps3.Size = New System.Drawing.Size(90, 21)
        Me.S1_Combotemps3.TabIndex = 26
        '
        'S1_DureePoses1
        '
        Me.S1_DureePoses1.Location = New System.Drawing.Point(135, 63)
        Me.S1_DureePoses1.Name = "S1_DureePoses1"
        Me.S1_DureePoses1.Size = New System.Drawing.Size(116, 20)
        Me.S1_DureePoses1.TabIndex = 13
        Me.S1_DureePoses1.Text = "0"
        Me.S1_DureePoses1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(475, 118)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(32, 13)
        Me.Label41.TabIndex = 27
        Me.Label41.Text = "( ms )"
        '
        'S1_Intervalle1
        '
        Me.S1_Intervalle1.Location = New System.Drawing.Point(353, 63)
        Me.S1_Intervalle1.Name = "S1_Intervalle1"
        Me.S1_Intervalle1.Size = New System.Drawing.Size(116, 20)
        Me.S1_Intervalle1.TabIndex = 17
        Me.S1_Intervalle1.Text = "0"
        Me.S1_Intervalle1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'S1_Combotemps4
        '
        Me.S1_Combotemps4.FormattingEnabled = True
        Me.S1_Combotemps4.Items.AddRange(New Object() {"Millisecondes", "Secondes", "Minutes"})
        Me.S1_Combotemps4.Location = New System.Drawing.Point(257, 141)
        Me.S1_Combotemps4.Name = "S1_Combotemps4"
        Me.S1_Combotemps4.Size = New System.Drawing.Size(90, 21)
        Me.S1_Combotemps4.TabIndex = 31
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(475, 144)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(32, 13)
        Me.Label42.TabIndex = 32
        Me.Label42.Text = "( ms )"
        '
        'PoseEnCours
        '
        Me.PoseEnCours.BackColor = System.Drawing.Color.Black
        Me.PoseEnCours.Font = New System.Drawing.Font("Tahoma", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PoseEnCours.ForeColor = System.Drawing.Color.Red
        Me.PoseEnCours.Location = New System.Drawing.Point(13, 295)
        Me.PoseEnCours.Name = "PoseEnCours"
        Me.PoseEnCours.Size = New System.Drawing.Size(279, 46)
        Me.PoseEnCours.TabIndex = 8
        Me.PoseEnCours.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Labcopy
        '
        Me.Labcopy.AutoSize = True
        Me.Labcopy.Location = New System.Drawing.Point(415, 352)
        Me.Labcopy.Name = "Labcopy"
        Me.Labcopy.Size = New System.Drawing.Size(173, 13)
        Me.Labcopy.TabIndex = 9
        Me.Labcopy.Text = "(c) MiteZo 2010, logiciel gratuit"
        '
        'CheckNuit
        '
        Me.CheckNuit.AutoSize = True
        Me.CheckNuit.Location = New System.Drawing.Point(176, 26)
        Me.CheckNuit.Name = "CheckNuit"
        Me.CheckNuit.Size = New System.Drawing.Size(75, 17)
        Me.CheckNuit.TabIndex = 10
        Me.CheckNuit.Text = "Mode Nuit"
        Me.CheckNuit.UseVisualStyleBackColor = True
        '
        'ShutterTest
        '
        Me.ShutterTest.Location = New System.Drawing.Point(487, 12)
        Me.ShutterTest.Name = "ShutterTest"
        Me.ShutterTest.Size = New System.Drawing.Size(103, 24)
        Me.ShutterTest.TabIndex = 11
        Me.ShutterTest.Text = "Shutter Test"
        Me.ShutterTest.UseVisualStyleBackColor = True
        '
        'Informations
        '
        Me.Informations.AutoSize = True
        Me.Informations.Location = New System.Drawing.Point(127, 344)
        Me.Informations.Name = "Informations"
        Me.Informations.Size = New System.Drawing.Size(64, 13)
        Me.Informations.TabIndex = 12
        Me.Informations.Text = "Informations"
        '
        'LabOffset
        '
        Me.LabOffset.AutoSize = True
        Me.LabOffset.Location = New System.Drawing.Point(25, 181)
        Me.LabOffset.Name = "LabOffset"
        Me.LabOffset.Size = New System.Drawing.Size(83, 13)
        Me.LabOffset.TabIndex = 40
        Me.LabOffset.Text = "Nombre d'Offset"
        '
        'NbOFFSET
        '
        Me.NbOFFSET.Location = New System.Drawing.Point(14, 197)
        Me.NbOFFSET.Name = "NbOFFSET"
        Me.NbOFFSET.Size = New System.Drawing.Size(116, 20)
        Me.NbOFFSET.TabIndex = 41
        Me.NbOFFSET.Text = "0"
        Me.NbOFFSET.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NbFLATS
        '
        Me.NbFLATS.Location = New System.Drawing.Point(136, 197)
        Me.NbFLATS.Name = "NbFLATS"
        Me.NbFLATS.Size = New System.Drawing.Size(116, 20)
        Me.NbFLATS.TabIndex = 42
        Me.NbFLATS.Text = "0"
        Me.NbFLATS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(154, 181)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(84, 13)
        Me.Label5.TabIndex = 43
        Me.Label5.Text = "Nombre de Flats"
        '
        'Fenetre
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(602, 399)
        Me.Controls.Add(Me.Informations)
        Me.Controls.Add(Me.ShutterTest)
        Me.Controls.Add(Me.CheckNuit)
        Me.Controls.Add(Me.Labcopy)
        Me.Controls.Add(Me.PoseEnCours)
        Me.Controls.Add(Me.GroupPoses)
        Me.Controls.Add(Me.LabPortSerie)
        Me.Controls.Add(Me.Arreter)
        Me.Controls.Add(Me.Start)
        Me.Controls.Add(Me.ComboPortCOM)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Fenetre"
        Me.Text = "EOS Remote Controler v2"
        Me.GroupPoses.ResumeLayout(False)
        Me.GroupPoses.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ComboPortCOM As System.Windows.Forms.ComboBox
    Friend WithEvents Start As System.Windows.Forms.Button
    Friend WithEvents Arreter As System.Windows.Forms.Button
    Friend WithEvents LabPortSerie As System.Windows.Forms.Label
    Friend WithEvents GroupPoses As System.Windows.Forms.GroupBox
    Friend WithEvents PoseEnCours As System.Windows.Forms.TextBox
    Friend WithEvents Labmiroir As System.Windows.Forms.Label
    Friend WithEvents CheckMiroir As System.Windows.Forms.CheckBox
    Friend WithEvents InterMiroir As System.Windows.Forms.TextBox
    Friend WithEvents Labms As System.Windows.Forms.Label
    Friend WithEvents Labcopy As System.Windows.Forms.Label
    Friend WithEvents CheckNuit As System.Windows.Forms.CheckBox
    Friend WithEvents ShutterTest As System.Windows.Forms.Button
    Friend WithEvents S1_NbPoses4 As System.Windows.Forms.TextBox
    Friend WithEvents S1_DureePoses4 As System.Windows.Forms.TextBox
    Friend WithEvents S1_Intervalle4 As System.Windows.Forms.TextBox
    Friend WithEvents S1_NbPoses3 As System.Windows.Forms.TextBox
    Friend WithEvents S1_DureePoses3 As System.Windows.Forms.TextBox
    Friend WithEvents S1_Intervalle3 As System.Windows.Forms.TextBox
    Friend WithEvents S1_NbPoses2 As System.Windows.Forms.TextBox
    Friend WithEvents S1_DureePoses2 As System.Windows.Forms.TextBox
    Friend WithEvents S1_Intervalle2 As System.Windows.Forms.TextBox
    Friend WithEvents S1_NbPoses1 As System.Windows.Forms.TextBox
    Friend WithEvents S1_DureePoses1 As System.Windows.Forms.TextBox
    Friend WithEvents S1_Intervalle1 As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents S1_Combotemps4 As System.Windows.Forms.ComboBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents S1_Combotemps3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents S1_Combotemps2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents S1_Combotemps1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Informations As System.Windows.Forms.Label
    Friend WithEvents CheckGroupDark As System.Windows.Forms.CheckBox
    Friend WithEvents S1_Darks4 As System.Windows.Forms.TextBox
    Friend WithEvents S1_Darks3 As System.Windows.Forms.TextBox
    Friend WithEvents S1_Darks2 As System.Windows.Forms.TextBox
    Friend WithEvents S1_Darks1 As System.Windows.Forms.TextBox
    Friend WithEvents Darks As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents NbFLATS As System.Windows.Forms.TextBox
    Friend WithEvents NbOFFSET As System.Windows.Forms.TextBox
    Friend WithEvents LabOffset As System.Windows.Forms.Label

End Class
