<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
    Inherits Syvoza.slBase.frmBaseDlg

    'Form indique si elle est en cours de suppression.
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
    Friend WithEvents cbDetaxeOperator As System.Windows.Forms.ComboBox

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ' REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    ' Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    ' Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cbDetaxeOperator = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btOK = New System.Windows.Forms.Button
        Me.btCancel = New System.Windows.Forms.Button
        Me.gbEFS = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.tbPassword = New System.Windows.Forms.TextBox
        Me.tbUser = New System.Windows.Forms.TextBox
        Me.gbEFS.SuspendLayout()
        Me.SuspendLayout()
        '
        'cbDetaxeOperator
        '
        Me.cbDetaxeOperator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDetaxeOperator.FormattingEnabled = True
        Me.cbDetaxeOperator.Location = New System.Drawing.Point(121, 12)
        Me.cbDetaxeOperator.Name = "cbDetaxeOperator"
        Me.cbDetaxeOperator.Size = New System.Drawing.Size(157, 21)
        Me.cbDetaxeOperator.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Opérateur de détaxe"
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.Location = New System.Drawing.Point(121, 159)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(75, 23)
        Me.btOK.TabIndex = 2
        Me.btOK.Text = "Ok"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(203, 159)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(75, 23)
        Me.btCancel.TabIndex = 3
        Me.btCancel.Text = "Annuler"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'gbEFS
        '
        Me.gbEFS.Controls.Add(Me.Label3)
        Me.gbEFS.Controls.Add(Me.Label2)
        Me.gbEFS.Controls.Add(Me.tbPassword)
        Me.gbEFS.Controls.Add(Me.tbUser)
        Me.gbEFS.Location = New System.Drawing.Point(14, 39)
        Me.gbEFS.Name = "gbEFS"
        Me.gbEFS.Size = New System.Drawing.Size(264, 114)
        Me.gbEFS.TabIndex = 4
        Me.gbEFS.TabStop = False
        Me.gbEFS.Text = "Euro Free Shopping"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Mot de passe"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Nom d'utilisateur"
        '
        'tbPassword
        '
        Me.tbPassword.Location = New System.Drawing.Point(126, 47)
        Me.tbPassword.Name = "tbPassword"
        Me.tbPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.tbPassword.Size = New System.Drawing.Size(132, 20)
        Me.tbPassword.TabIndex = 1
        '
        'tbUser
        '
        Me.tbUser.Location = New System.Drawing.Point(126, 20)
        Me.tbUser.Name = "tbUser"
        Me.tbUser.Size = New System.Drawing.Size(132, 20)
        Me.tbUser.TabIndex = 0
        '
        'frmOptions
        '
        Me.AcceptButton = Me.btOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(290, 194)
        Me.Controls.Add(Me.gbEFS)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cbDetaxeOperator)
        Me.Name = "frmOptions"
        Me.Text = "Options module détaxe"
        Me.gbEFS.ResumeLayout(False)
        Me.gbEFS.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents gbEFS As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbPassword As System.Windows.Forms.TextBox
    Friend WithEvents tbUser As System.Windows.Forms.TextBox
End Class
