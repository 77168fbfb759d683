<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnStoredOnServer = New System.Windows.Forms.Button()
        Me.btnStructuredFile = New System.Windows.Forms.Button()
        Me.btnImportExcel = New System.Windows.Forms.Button()
        Me.btnCopyDatabase = New System.Windows.Forms.Button()
        Me.btnErrorHandling = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnStoredOnServer
        '
        Me.btnStoredOnServer.Location = New System.Drawing.Point(12, 9)
        Me.btnStoredOnServer.Name = "btnStoredOnServer"
        Me.btnStoredOnServer.Size = New System.Drawing.Size(280, 23)
        Me.btnStoredOnServer.TabIndex = 0
        Me.btnStoredOnServer.Text = "Execute DTS Stored on Server"
        Me.btnStoredOnServer.UseVisualStyleBackColor = True
        '
        'btnStructuredFile
        '
        Me.btnStructuredFile.Location = New System.Drawing.Point(12, 33)
        Me.btnStructuredFile.Name = "btnStructuredFile"
        Me.btnStructuredFile.Size = New System.Drawing.Size(280, 23)
        Me.btnStructuredFile.TabIndex = 1
        Me.btnStructuredFile.Text = "Execute DTS (Stored as Structured File)"
        Me.btnStructuredFile.UseVisualStyleBackColor = True
        '
        'btnImportExcel
        '
        Me.btnImportExcel.Location = New System.Drawing.Point(12, 57)
        Me.btnImportExcel.Name = "btnImportExcel"
        Me.btnImportExcel.Size = New System.Drawing.Size(280, 23)
        Me.btnImportExcel.TabIndex = 2
        Me.btnImportExcel.Text = "Import Excel File Using DTS"
        Me.btnImportExcel.UseVisualStyleBackColor = True
        '
        'btnCopyDatabase
        '
        Me.btnCopyDatabase.Location = New System.Drawing.Point(12, 81)
        Me.btnCopyDatabase.Name = "btnCopyDatabase"
        Me.btnCopyDatabase.Size = New System.Drawing.Size(280, 23)
        Me.btnCopyDatabase.TabIndex = 3
        Me.btnCopyDatabase.Text = "Copy Database Using DTS (Custom Task)"
        Me.btnCopyDatabase.UseVisualStyleBackColor = True
        '
        'btnErrorHandling
        '
        Me.btnErrorHandling.Location = New System.Drawing.Point(12, 105)
        Me.btnErrorHandling.Name = "btnErrorHandling"
        Me.btnErrorHandling.Size = New System.Drawing.Size(280, 23)
        Me.btnErrorHandling.TabIndex = 4
        Me.btnErrorHandling.Text = "Handling DTS Errors"
        Me.btnErrorHandling.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(304, 140)
        Me.Controls.Add(Me.btnStoredOnServer)
        Me.Controls.Add(Me.btnStructuredFile)
        Me.Controls.Add(Me.btnImportExcel)
        Me.Controls.Add(Me.btnCopyDatabase)
        Me.Controls.Add(Me.btnErrorHandling)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.Text = "Using DTS by VB"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnStoredOnServer As System.Windows.Forms.Button
    Friend WithEvents btnStructuredFile As System.Windows.Forms.Button
    Friend WithEvents btnImportExcel As System.Windows.Forms.Button
    Friend WithEvents btnCopyDatabase As System.Windows.Forms.Button
    Friend WithEvents btnErrorHandling As System.Windows.Forms.Button
End Class
