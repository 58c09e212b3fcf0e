<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DLCMinutes = New DragListExample.DragListControl()
        Me.DLCString = New DragListExample.DragListControl()
        Me.DlcHours = New DragListExample.DragListControl()
        Me.DLCObjects1 = New DragListExample.DragListControl()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DLCAThousand = New DragListExample.DragListControl()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DLCObjects2 = New DragListExample.DragListControl()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(63, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Time:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(43, 130)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "StringList:"
        '
        'DLCMinutes
        '
        Me.DLCMinutes.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DLCMinutes.Items = New Object(-1) {}
        Me.DLCMinutes.Location = New System.Drawing.Point(207, 28)
        Me.DLCMinutes.MinimumSize = New System.Drawing.Size(51, 36)
        Me.DLCMinutes.Name = "DLCMinutes"
        Me.DLCMinutes.Size = New System.Drawing.Size(91, 54)
        Me.DLCMinutes.TabIndex = 0
        Me.DLCMinutes.Text = "Button1"
        '
        'DLCString
        '
        Me.DLCString.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DLCString.Items = New Object(-1) {}
        Me.DLCString.Location = New System.Drawing.Point(102, 112)
        Me.DLCString.MinimumSize = New System.Drawing.Size(51, 36)
        Me.DLCString.Name = "DLCString"
        Me.DLCString.Size = New System.Drawing.Size(178, 54)
        Me.DLCString.TabIndex = 0
        Me.DLCString.Text = "Button1"
        '
        'DlcHours
        '
        Me.DlcHours.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DlcHours.Items = New Object(-1) {}
        Me.DlcHours.Location = New System.Drawing.Point(106, 28)
        Me.DlcHours.MinimumSize = New System.Drawing.Size(51, 36)
        Me.DlcHours.Name = "DlcHours"
        Me.DlcHours.Size = New System.Drawing.Size(91, 54)
        Me.DlcHours.TabIndex = 0
        Me.DlcHours.Text = "Button1"
        '
        'DLCObjects1
        '
        Me.DLCObjects1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DLCObjects1.Items = New Object(-1) {}
        Me.DLCObjects1.Location = New System.Drawing.Point(102, 186)
        Me.DLCObjects1.MinimumSize = New System.Drawing.Size(51, 36)
        Me.DLCObjects1.Name = "DLCObjects1"
        Me.DLCObjects1.Size = New System.Drawing.Size(178, 54)
        Me.DLCObjects1.TabIndex = 0
        Me.DLCObjects1.Text = "Button1"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 204)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "ObjectSelector:"
        '
        'DLCAThousand
        '
        Me.DLCAThousand.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DLCAThousand.Items = New Object(-1) {}
        Me.DLCAThousand.Location = New System.Drawing.Point(102, 336)
        Me.DLCAThousand.MinimumSize = New System.Drawing.Size(51, 36)
        Me.DLCAThousand.Name = "DLCAThousand"
        Me.DLCAThousand.Size = New System.Drawing.Size(178, 54)
        Me.DLCAThousand.TabIndex = 0
        Me.DLCAThousand.Text = "Button1"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 354)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "1000 Elements:"
        '
        'DLCObjects2
        '
        Me.DLCObjects2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DLCObjects2.Items = New Object(-1) {}
        Me.DLCObjects2.Location = New System.Drawing.Point(102, 265)
        Me.DLCObjects2.MinimumSize = New System.Drawing.Size(51, 36)
        Me.DLCObjects2.Name = "DLCObjects2"
        Me.DLCObjects2.Size = New System.Drawing.Size(178, 54)
        Me.DLCObjects2.TabIndex = 0
        Me.DLCObjects2.Text = "Button1"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(16, 283)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "ObjectSelector:"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(328, 423)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DLCMinutes)
        Me.Controls.Add(Me.DLCAThousand)
        Me.Controls.Add(Me.DLCObjects2)
        Me.Controls.Add(Me.DLCObjects1)
        Me.Controls.Add(Me.DLCString)
        Me.Controls.Add(Me.DlcHours)
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DlcHours As DragListControl
    Friend WithEvents DLCMinutes As DragListControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DLCString As DragListControl
    Friend WithEvents DLCObjects1 As DragListControl
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DLCAThousand As DragListControl
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DLCObjects2 As DragListControl
    Friend WithEvents Label5 As System.Windows.Forms.Label

End Class
