' Declares a designer-generated partial Windows Forms class that holds its controls, a few fields
' of upload and webcam state, and the container used for cleanup. The constructor builds the
' controls through InitializeComponent, and Dispose releases the component container before
' handing off to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Landalia2
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach event handlers to these controls, and Friend makes
    ''' them reachable from elsewhere in the assembly.
    ''' </summary>
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents webcambutton2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents previewprocessing As System.Windows.Forms.PictureBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cancel As System.Windows.Forms.Button
    Friend WithEvents lblupdatelabel As System.Windows.Forms.Label
    Friend WithEvents lblvideotitleprocessing As System.Windows.Forms.Label
    Friend WithEvents progresslistview As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader

    ''' <summary>
    ''' VideoInfo is created with the form, while OptionInfo stays Nothing until something assigns
    ''' it.
    ''' </summary>
    Dim VideoInfo As New Library.InfoList.VideoInfo
    Dim OptionInfo As Library.InfoList.OptionsInfo
    ''' <summary>
    ''' Starts as True before any result has been recorded.
    ''' </summary>
    Dim webcamtimer_lastresult As Boolean = True
    Dim UploadRunning As Boolean = False
    Dim LatestSelected As Integer = 0
    Public TaskListCount As Integer = 0

    ''' <summary>
    ''' Every control field is Nothing until InitializeComponent runs, so nothing may touch the
    ''' controls before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the components throws.
        Try
            ' Managed components are released only on an explicit Dispose call (disposing True)
            ' and only when the container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
