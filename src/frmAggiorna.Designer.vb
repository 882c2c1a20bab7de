<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAggiorna
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAggiorna))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblVersAttuale = New System.Windows.Forms.Label()
        Me.lblVersLast = New System.Windows.Forms.Label()
        Me.lblDimensione = New System.Windows.Forms.Label()
        Me.lblObbligatorio = New System.Windows.Forms.Label()
        Me.btnAggiorna = New System.Windows.Forms.Button()
        Me.btnAnnulla = New System.Windows.Forms.Button()
        Me.txtChangeLog = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI Variable Display Semib", 11.0!)
        Me.Label1.Location = New System.Drawing.Point(30, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(271, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "E' presente un nuovo aggiornamento!"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft JhengHei", 11.0!)
        Me.Label2.Location = New System.Drawing.Point(30, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(126, 38)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Versione Attuale:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ultima Versione:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI Variable Display Semib", 11.0!)
        Me.Label3.Location = New System.Drawing.Point(30, 128)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(106, 20)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "CHANGE LOG:"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft JhengHei", 11.0!)
        Me.Label4.Location = New System.Drawing.Point(294, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(101, 38)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Dimensione:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Obbligatorio:"
        '
        'lblVersAttuale
        '
        Me.lblVersAttuale.AutoSize = True
        Me.lblVersAttuale.Font = New System.Drawing.Font("Microsoft JhengHei", 11.0!)
        Me.lblVersAttuale.Location = New System.Drawing.Point(161, 64)
        Me.lblVersAttuale.Name = "lblVersAttuale"
        Me.lblVersAttuale.Size = New System.Drawing.Size(54, 19)
        Me.lblVersAttuale.TabIndex = 4
        Me.lblVersAttuale.Text = "0.0.0.0"
        '
        'lblVersLast
        '
        Me.lblVersLast.AutoSize = True
        Me.lblVersLast.Font = New System.Drawing.Font("Microsoft JhengHei", 11.0!)
        Me.lblVersLast.Location = New System.Drawing.Point(161, 84)
        Me.lblVersLast.Name = "lblVersLast"
        Me.lblVersLast.Size = New System.Drawing.Size(54, 19)
        Me.lblVersLast.TabIndex = 5
        Me.lblVersLast.Text = "0.0.0.0"
        '
        'lblDimensione
        '
        Me.lblDimensione.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDimensione.AutoSize = True
        Me.lblDimensione.Font = New System.Drawing.Font("Microsoft JhengHei", 11.0!)
        Me.lblDimensione.Location = New System.Drawing.Point(399, 64)
        Me.lblDimensione.Name = "lblDimensione"
        Me.lblDimensione.Size = New System.Drawing.Size(39, 19)
        Me.lblDimensione.TabIndex = 6
        Me.lblDimensione.Text = "0 kb"
        '
        'lblObbligatorio
        '
        Me.lblObbligatorio.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblObbligatorio.AutoSize = True
        Me.lblObbligatorio.Font = New System.Drawing.Font("Microsoft JhengHei", 11.0!)
        Me.lblObbligatorio.Location = New System.Drawing.Point(399, 84)
        Me.lblObbligatorio.Name = "lblObbligatorio"
        Me.lblObbligatorio.Size = New System.Drawing.Size(30, 19)
        Me.lblObbligatorio.TabIndex = 7
        Me.lblObbligatorio.Text = "No"
        '
        'btnAggiorna
        '
        Me.btnAggiorna.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAggiorna.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnAggiorna.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAggiorna.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAggiorna.Font = New System.Drawing.Font("Segoe UI Variable Display Semib", 9.5!)
        Me.btnAggiorna.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAggiorna.Location = New System.Drawing.Point(401, 353)
        Me.btnAggiorna.Name = "btnAggiorna"
        Me.btnAggiorna.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAggiorna.Size = New System.Drawing.Size(115, 33)
        Me.btnAggiorna.TabIndex = 9
        Me.btnAggiorna.Text = "Aggiorna Ora"
        Me.btnAggiorna.UseVisualStyleBackColor = False
        '
        'btnAnnulla
        '
        Me.btnAnnulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAnnulla.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnAnnulla.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAnnulla.Font = New System.Drawing.Font("Segoe UI Variable Display Semib", 9.5!)
        Me.btnAnnulla.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAnnulla.Location = New System.Drawing.Point(269, 353)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAnnulla.Size = New System.Drawing.Size(115, 33)
        Me.btnAnnulla.TabIndex = 10
        Me.btnAnnulla.Text = "Annulla"
        Me.btnAnnulla.UseVisualStyleBackColor = False
        '
        'txtChangeLog
        '
        Me.txtChangeLog.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtChangeLog.BackColor = System.Drawing.Color.Gainsboro
        Me.txtChangeLog.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtChangeLog.Font = New System.Drawing.Font("Microsoft JhengHei", 9.5!)
        Me.txtChangeLog.Location = New System.Drawing.Point(22, 151)
        Me.txtChangeLog.Name = "txtChangeLog"
        Me.txtChangeLog.ReadOnly = True
        Me.txtChangeLog.Size = New System.Drawing.Size(505, 196)
        Me.txtChangeLog.TabIndex = 11
        Me.txtChangeLog.Text = ""
        Me.txtChangeLog.WordWrap = False
        '
        'frmAggiorna
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(544, 397)
        Me.Controls.Add(Me.txtChangeLog)
        Me.Controls.Add(Me.btnAnnulla)
        Me.Controls.Add(Me.btnAggiorna)
        Me.Controls.Add(Me.lblObbligatorio)
        Me.Controls.Add(Me.lblDimensione)
        Me.Controls.Add(Me.lblVersLast)
        Me.Controls.Add(Me.lblVersAttuale)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAggiorna"
        Me.Text = "Aggiornamento"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents lblVersAttuale As Label
    Friend WithEvents lblVersLast As Label
    Friend WithEvents lblDimensione As Label
    Friend WithEvents lblObbligatorio As Label
    Friend WithEvents btnAggiorna As Button
    Friend WithEvents btnAnnulla As Button
    Friend WithEvents txtChangeLog As RichTextBox
End Class
