Imports System
Imports System.IO

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run first, because every WithEvents control field stays Nothing
    ''' until it creates them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from the finalizer, and other managed objects
        ' must not be touched then; components stays Nothing if no component was ever added to it.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call must run on every path, even when components is Nothing, so the form's
        ' window handle is still released.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'File folder variables
    'Used for checking to see if the text file/folder can be located
    Dim dirInfo As DirectoryInfo
    Dim dirExists As Boolean
    Dim fInfo As FileInfo
    Dim FExists As Boolean
    Dim dirName As String
    Dim FName As String



    'Variables of the brushes used
    Dim BrushTI1 As Brush = Brushes.LightGreen
    ''' <summary>
    ''' The Brushes properties return shared system brushes, so these must never be disposed here;
    ''' the same instances are handed to every other caller.
    ''' </summary>
    Dim BrushTI2 As Brush = Brushes.PaleGoldenrod
    Dim BrushNO As Brush = Brushes.White
    Dim BrushDL As Brush = Brushes.LightBlue
    Dim BrushTL As Brush = Brushes.Cyan
    Dim BrushDW As Brush = Brushes.Pink
    Dim BrushTW As Brush = Brushes.Red
    ''' <summary>
    ''' This holds the same shared red brush as BrushTW; assigning a new brush to one field leaves
    ''' the other unchanged.
    ''' </summary>
    Dim BrushLT As Brush = Brushes.Red

End Class
