<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MsgRao
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents BtOk As System.Windows.Forms.Button
    Friend WithEvents BtNon As System.Windows.Forms.Button
    Friend WithEvents BtAnnul As System.Windows.Forms.Button

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.BtOk = New System.Windows.Forms.Button()
        Me.BtNon = New System.Windows.Forms.Button()
        Me.BtAnnul = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Location = New System.Drawing.Point(12, 12)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(376, 140)
        Me.TextBox1.TabIndex = 3
        '
        'BtOk
        '
        Me.BtOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BtOk.Location = New System.Drawing.Point(313, 165)
        Me.BtOk.Name = "BtOk"
        Me.BtOk.Size = New System.Drawing.Size(75, 23)
        Me.BtOk.TabIndex = 0
        Me.BtOk.Text = "OK"
        '
        'BtNon
        '
        Me.BtNon.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtNon.DialogResult = System.Windows.Forms.DialogResult.No
        Me.BtNon.Location = New System.Drawing.Point(232, 165)
        Me.BtNon.Name = "BtNon"
        Me.BtNon.Size = New System.Drawing.Size(75, 23)
        Me.BtNon.TabIndex = 1
        Me.BtNon.Text = "Non"
        '
        'BtAnnul
        '
        Me.BtAnnul.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtAnnul.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtAnnul.Location = New System.Drawing.Point(151, 165)
        Me.BtAnnul.Name = "BtAnnul"
        Me.BtAnnul.Size = New System.Drawing.Size(75, 23)
        Me.BtAnnul.TabIndex = 2
        Me.BtAnnul.Text = "Annuler"
        '
        'MsgRao
        '
        Me.AcceptButton = Me.BtOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(400, 200)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.BtOk)
        Me.Controls.Add(Me.BtNon)
        Me.Controls.Add(Me.BtAnnul)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MsgRao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Message"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
