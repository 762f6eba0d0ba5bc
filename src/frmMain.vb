Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Web


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits Form

#Region " Declares "
    ''' <summary>
    ''' Auto picks the ANSI or Unicode entry point at run time. Because pvParam is ByRef, the
    ''' function receives a pointer to one 32-bit value, so this declaration only suits actions
    ''' whose buffer is a single UInt32. A False result means the call failed; a Declare statement
    ''' records the last error, so Marshal.GetLastWin32Error can read it.
    ''' </summary>
    Private Declare Auto Function SystemParametersInfo Lib "user32" ( _
        ByVal uiAction As UInt32, _
        ByVal uiParam As UInt32, _
        ByRef pvParam As UInt32, _
        ByVal fWinIni As UInt32) As Boolean

#End Region


#Region " Fields "
    ''' <summary>
    ''' These fields start as Nothing, 0 or False until code sets them. _groupFolders stays Nothing,
    ''' not an empty array, so check it before indexing or reading Length.
    ''' </summary>
    Private _groupFolders() As String
    Private _lastGroupFolder As Integer
    Private _updatingRotation As Boolean
    Private _sourcePath As String
    Private _stopRequested As Boolean
    Private _chapterMode As Boolean
    Private _selectedPlayer As String
    Private _savedPageCount As Integer
    Private _isWordInstalled As Boolean
    Private _loadingTemplate As Boolean
    Private _fileFormat As String
    Private _sizeTyped As Boolean
    Private _pagesPerFolderChanged As Boolean
    Private _marginsChanged As Boolean

#End Region

    ''' <summary>
    ''' InitializeComponent must run before anything touches the controls below, since they are
    ''' Nothing until it creates them.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is False when called from the finalizer, and managed objects must not be
        ' touched then. _components is Nothing when the designer added no container-owned
        ' components.
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        ' The base call releases the window handle and child controls, so it must run on every
        ' path.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
End Class
