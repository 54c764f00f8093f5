' Routes progress from MediafireSDK uploads and downloads, and from ExportToCloud index exports,
' into the form's report handlers. The form also builds its designer controls and disposes its
' component container. Each Progress object captures the synchronization context current when the
' form is constructed and posts its reports through it.
Option Infer On

Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Web
Imports System.Web.HttpUtility
Imports System.Windows.Forms
Imports System.Windows.Forms.ListView
Imports DeQmaTechThemeBase
Imports GithubAppUpdate
Imports ISisFunctions
Imports LiteDB
Imports MediafireSDK
Imports Newtonsoft.Json
Imports WinControls
Imports WinControls.ListView
Imports Button = System.Windows.Forms.Button
Imports ComboBox = System.Windows.Forms.ComboBox
Imports Panel = System.Windows.Forms.Panel
Imports ColorDialog = System.Windows.Forms.ColorDialog
Imports ContextMenuStrip = System.Windows.Forms.ContextMenuStrip
Imports RichTextBox = System.Windows.Forms.RichTextBox
Imports TextBox = System.Windows.Forms.TextBox
Imports ToolTip = System.Windows.Forms.ToolTip
Imports FontDialog = System.Windows.Forms.FontDialog
Imports TrackBar = System.Windows.Forms.TrackBar
Imports Microsoft.Win32
Imports System.Collections.Concurrent
Imports System.Drawing.Drawing2D
Imports System.Net.Http
Imports System.Security.Cryptography
Imports ISisTransitions
Imports System.Diagnostics
Imports System.Runtime.CompilerServices
Imports DorsaRa

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Private UPprog_ReportCls As Progress(Of MediafireSDK.ReportStatus) = New Progress(Of MediafireSDK.ReportStatus)(AddressOf ReportProgress)
    ''' <summary>
    ''' Download reports share the upload handler and pass True as its extra argument, so one method
    ''' serves both directions.
    ''' </summary>
    Private DOWNprog_ReportCls As Progress(Of MediafireSDK.ReportStatus) = New Progress(Of MediafireSDK.ReportStatus)(Sub(r) ReportProgress(r, True))
    Private _RCls As Progress(Of ExportToCloud.ReportStatus) = New Progress(Of ExportToCloud.ReportStatus)(AddressOf ReportIndexProgress)

    ''' <summary>
    ''' Field initializers run before this body, so the reporters exist before InitializeComponent.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on explicit disposal, not from the finalizer path, and
            ' may be Nothing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Finally guarantees base cleanup even if disposing components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

End Class
