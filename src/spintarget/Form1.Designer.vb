Namespace spintarget
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.PicTapis = New System.Windows.Forms.PictureBox()
        Me.feedbackTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.lblMiseCumulée = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.nrcMaxNumeros = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnRaz = New System.Windows.Forms.Button()
        Me.nrcMinNumeros = New System.Windows.Forms.NumericUpDown()
        Me.listBoxAlertes = New System.Windows.Forms.ListBox()
        Me.lblnotification = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lstHistorique = New System.Windows.Forms.ListBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.nrcTempo = New System.Windows.Forms.NumericUpDown()
        Me.btnChargerFichier = New System.Windows.Forms.Button()
        CType(Me.PicTapis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.nrcMaxNumeros, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nrcMinNumeros, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nrcTempo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PicTapis
        '
        Me.PicTapis.Image = CType(resources.GetObject("PicTapis.Image"), System.Drawing.Image)
        Me.PicTapis.Location = New System.Drawing.Point(4, 1)
        Me.PicTapis.Name = "PicTapis"
        Me.PicTapis.Size = New System.Drawing.Size(131, 273)
        Me.PicTapis.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PicTapis.TabIndex = 1
        Me.PicTapis.TabStop = False
        '
        'feedbackTimer
        '
        Me.feedbackTimer.Interval = 500
        '
        'TabControl1
        '
        Me.TabControl1.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(10, 15)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(416, 304)
        Me.TabControl1.TabIndex = 7
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.TabPage2.Controls.Add(Me.lblMiseCumulée)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.nrcMaxNumeros)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.btnRaz)
        Me.TabPage2.Controls.Add(Me.nrcMinNumeros)
        Me.TabPage2.Controls.Add(Me.listBoxAlertes)
        Me.TabPage2.Controls.Add(Me.PicTapis)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(408, 275)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Roulette"
        '
        'lblMiseCumulée
        '
        Me.lblMiseCumulée.AutoSize = True
        Me.lblMiseCumulée.Font = New System.Drawing.Font("Arial Black", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMiseCumulée.Location = New System.Drawing.Point(308, 235)
        Me.lblMiseCumulée.Name = "lblMiseCumulée"
        Me.lblMiseCumulée.Size = New System.Drawing.Size(15, 15)
        Me.lblMiseCumulée.TabIndex = 39
        Me.lblMiseCumulée.Text = "."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(296, 219)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 13)
        Me.Label3.TabIndex = 38
        Me.Label3.Text = "Mise cumulée:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(261, 148)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(144, 13)
        Me.Label2.TabIndex = 37
        Me.Label2.Text = "Taille max des déclencheurs:"
        '
        'nrcMaxNumeros
        '
        Me.nrcMaxNumeros.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.nrcMaxNumeros.ForeColor = System.Drawing.SystemColors.Window
        Me.nrcMaxNumeros.Location = New System.Drawing.Point(312, 178)
        Me.nrcMaxNumeros.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.nrcMaxNumeros.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nrcMaxNumeros.Name = "nrcMaxNumeros"
        Me.nrcMaxNumeros.Size = New System.Drawing.Size(56, 20)
        Me.nrcMaxNumeros.TabIndex = 36
        Me.nrcMaxNumeros.Value = New Decimal(New Integer() {6, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(263, 74)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(141, 13)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "Nb min. déclencheur:"
        '
        'btnRaz
        '
        Me.btnRaz.Location = New System.Drawing.Point(303, 24)
        Me.btnRaz.Name = "btnRaz"
        Me.btnRaz.Size = New System.Drawing.Size(75, 23)
        Me.btnRaz.TabIndex = 34
        Me.btnRaz.Text = "RAZ"
        Me.btnRaz.UseVisualStyleBackColor = True
        '
        'nrcMinNumeros
        '
        Me.nrcMinNumeros.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.nrcMinNumeros.ForeColor = System.Drawing.SystemColors.Window
        Me.nrcMinNumeros.Location = New System.Drawing.Point(312, 101)
        Me.nrcMinNumeros.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.nrcMinNumeros.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nrcMinNumeros.Name = "nrcMinNumeros"
        Me.nrcMinNumeros.Size = New System.Drawing.Size(56, 20)
        Me.nrcMinNumeros.TabIndex = 33
        Me.ToolTip1.SetToolTip(Me.nrcMinNumeros, resources.GetString("nrcMinNumeros.ToolTip"))
        Me.nrcMinNumeros.Value = New Decimal(New Integer() {6, 0, 0, 0})
        '
        'listBoxAlertes
        '
        Me.listBoxAlertes.Font = New System.Drawing.Font("Arial Black", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.listBoxAlertes.ForeColor = System.Drawing.Color.Black
        Me.listBoxAlertes.FormattingEnabled = True
        Me.listBoxAlertes.ItemHeight = 15
        Me.listBoxAlertes.Location = New System.Drawing.Point(139, 6)
        Me.listBoxAlertes.Name = "listBoxAlertes"
        Me.listBoxAlertes.Size = New System.Drawing.Size(118, 259)
        Me.listBoxAlertes.TabIndex = 0
        '
        'lblnotification
        '
        Me.lblnotification.AutoEllipsis = True
        Me.lblnotification.AutoSize = True
        Me.lblnotification.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblnotification.Location = New System.Drawing.Point(0, 361)
        Me.lblnotification.MinimumSize = New System.Drawing.Size(86, 9)
        Me.lblnotification.Name = "lblnotification"
        Me.lblnotification.Padding = New System.Windows.Forms.Padding(1)
        Me.lblnotification.Size = New System.Drawing.Size(86, 15)
        Me.lblnotification.TabIndex = 12
        Me.lblnotification.Text = "Annonces"
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 20000
        Me.ToolTip1.AutoPopDelay = 20000
        Me.ToolTip1.InitialDelay = 1000
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ReshowDelay = 4000
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "Info"
        '
        'lstHistorique
        '
        Me.lstHistorique.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lstHistorique.Font = New System.Drawing.Font("Arial Black", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstHistorique.ForeColor = System.Drawing.Color.Black
        Me.lstHistorique.FormattingEnabled = True
        Me.lstHistorique.ItemHeight = 16
        Me.lstHistorique.Location = New System.Drawing.Point(435, 40)
        Me.lstHistorique.Name = "lstHistorique"
        Me.lstHistorique.Size = New System.Drawing.Size(223, 276)
        Me.lstHistorique.TabIndex = 41
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Window
        Me.Label4.Font = New System.Drawing.Font("Arial Black", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(442, 329)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(121, 16)
        Me.Label4.TabIndex = 44
        Me.Label4.Text = "Configurable Tempo"
        '
        'nrcTempo
        '
        Me.nrcTempo.Location = New System.Drawing.Point(292, 326)
        Me.nrcTempo.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.nrcTempo.Minimum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nrcTempo.Name = "nrcTempo"
        Me.nrcTempo.Size = New System.Drawing.Size(120, 20)
        Me.nrcTempo.TabIndex = 43
        Me.nrcTempo.Value = New Decimal(New Integer() {500, 0, 0, 0})
        '
        'btnChargerFichier
        '
        Me.btnChargerFichier.Location = New System.Drawing.Point(103, 325)
        Me.btnChargerFichier.Name = "btnChargerFichier"
        Me.btnChargerFichier.Size = New System.Drawing.Size(168, 23)
        Me.btnChargerFichier.TabIndex = 42
        Me.btnChargerFichier.Text = "Charger un fichier de numéros"
        Me.btnChargerFichier.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(670, 376)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.nrcTempo)
        Me.Controls.Add(Me.btnChargerFichier)
        Me.Controls.Add(Me.lstHistorique)
        Me.Controls.Add(Me.lblnotification)
        Me.Controls.Add(Me.TabControl1)
        Me.DoubleBuffered = True
        Me.MaximumSize = New System.Drawing.Size(859, 415)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "spintarget"
        Me.TopMost = True
        CType(Me.PicTapis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.nrcMaxNumeros, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nrcMinNumeros, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nrcTempo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PicTapis As PictureBox
    Friend WithEvents feedbackTimer As Timer
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents lblAideHisto As Label
    Friend WithEvents lblnotification As Label
    Friend WithEvents lblColonne2 As Label
    Friend WithEvents lblTransversales As Label
    Friend WithEvents listBoxAlertes As ListBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents nrcMinNumeros As NumericUpDown
    Friend WithEvents btnRaz As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents nrcMaxNumeros As NumericUpDown
    Friend WithEvents Label1 As Label
    Friend WithEvents lblMiseCumulée As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents lstHistorique As ListBox
    Friend WithEvents Label4 As Label
    Friend WithEvents nrcTempo As NumericUpDown
    Friend WithEvents btnChargerFichier As Button
End Class
End Namespace
