Imports Microsoft.Reporting.WinForms
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' Report form whose Load pass renames the viewer's built-in English captions to Arabic.
''' </summary>
Public Class frmReport

    ' Look for the default text controls and make them Arabic, Specially the find text controls 
    Public Sub customizeReportViewer(ByVal ctrl As Control)
        ' Visits every nested control, recursing into any child that has its own children.
        For Each control As Control In ctrl.Controls
            'Searching through special label
            If TypeOf control Is Label Then
                Dim lblGeneric As Label = DirectCast(control, Label)
                Select Case lblGeneric.Name
                    ' Matched by control name, so the caption changes only while the viewer keeps
                    ' that name.
                    Case "LblGeneratingReport" 'label prompt during search
                        lblGeneric.Text = "جاري تحميل التقرير..."
                    Case Else
                End Select
            End If

            'Seraching thruogh a special toolstrip
            If TypeOf control Is ToolStrip Then
                Dim toolStripGeneric As ToolStrip = DirectCast(control, ToolStrip)
                For Each itemGeneric As ToolStripItem In toolStripGeneric.Items
                    ' Items are matched on their current English text; anything already renamed or
                    ' unlisted is left alone.
                    Select Case itemGeneric.Text
                        Case "Find" : itemGeneric.Text = "بحث"
                        Case "Next" : itemGeneric.Text = "التالي"
                        Case "of" ''Do nothing and dont remove
                    End Select
                Next itemGeneric
            End If

            'is this control has sub controls then call the same function recursivelly
            If control.HasChildren = True Then
                customizeReportViewer(control)
            End If
        Next control

    End Sub

    'Say we have a toolstrip here but doesn't have the button which you want to add
    Public Sub AddReportViewerButton()
        'Update Reportviewer Control
        Dim toolStrips() As Control = rptViewer.Controls.Find("toolStrip1", True)
        'Cast Conteol to Toolstrip
        If toolStrips IsNot Nothing AndAlso toolStrips.Length > 0 Then
            ' Only the first control named toolStrip1 at any depth gets the button; none found
            ' adds nothing.
            Dim tb As ToolStrip = DirectCast(toolStrips(0),  _
            ToolStrip)
            'Create new Toolstriop button and set its properties
            Dim btn As ToolStripButton = New ToolStripButton()
            btn.Name = "newButton"
            btn.Text = "New Button"
            btn.BackColor = Color.Green
            btn.ForeColor = Color.White
            btn.Alignment = ToolStripItemAlignment.Right
            'Add new Button to the reportviewer toolstrip
            tb.Items.Add(btn)

            AddHandler btn.Click, AddressOf newButtonClick
        End If

    End Sub


    Public Sub newButtonClick()
        MessageBox.Show("This is my new button!")
    End Sub

    Private Sub frmReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only controls present at load are renamed.
        customizeReportViewer(rptViewer)
    End Sub

End Class
