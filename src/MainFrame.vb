Imports System.IO
Imports System.Web

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainFrame
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base form is still disposed even if disposing the component
        ' container throws.
        Try
            ' When disposing is False the call comes from the finalizer, and other managed objects
            ' must not be touched then, so the container is only disposed on an explicit Dispose.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents comparegroups As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SwitchPlotToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents plotresd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents plotpred As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents wbd As System.Windows.Forms.WebBrowser
    Friend WithEvents btncreateProjHtml As System.Windows.Forms.Button
    Friend WithEvents btnzipProjPath As System.Windows.Forms.Button
    Friend WithEvents btnzipProjHtml As System.Windows.Forms.Button
    Friend WithEvents btnviewProjHtml As System.Windows.Forms.Button
    Friend WithEvents btncreateDatadstHtml As System.Windows.Forms.Button
    Friend WithEvents btnviewDatadstHtml As System.Windows.Forms.Button
    Friend WithEvents btnviewDatastepLst As System.Windows.Forms.Button

    ' Class to build project structure. (Maybe not that advance class yet, can progress to more advance
    ' project management system.
    '' Readin project. If project not inited. make a new one.
    '' PHM Management. If out, create new project. Need to know project path. App path to store.ini
    ' file. Project path to store project structure. In .ini file, mapped path to the location of project.
    ' Elements of catalogjson.
    'projpath := location of project. This has to be program stored path. In .ini, it could store a name and some description
    'Expolore two ways to efficiently retrieve information.
    '1) Less load time, interested information need to retrieve when needed. (Does store set of reading object to provide this process)
    '2) High load time, all information load in. Then create all set of reading object.
    '''' Strategy 1
    '' Load the setting and try to find the last load one. If successful, load in based on the json file.
    Private m_ChildFormNumber As Integer
    Public varvw As viewVariables
    Public dstvw As viewdatadist
    'Relevant member
    Public lvwColumnSorter As ListViewColumnSorter
    ''' <summary>
    ''' Starts False, since a Boolean field has no initializer here.
    ''' </summary>
    Public openBlank As Boolean
    ''' <summary>
    ''' VB array bounds are inclusive, so frmSet(100) holds 101 strings, indices 0 to 100, all
    ''' starting as Nothing.
    ''' </summary>
    Public frmSet(100) As String
    Public excelExe As String = ""
    ' current node and child node.
    Public curLstObj = Nothing
    Public curFormObj
    Public curPopSltObj = Nothing
    Public curNode As Integer
    Public curNodeChild As Integer
    ''' <summary>
    ''' Starts at -1, while the other Integer fields start at 0.
    ''' </summary>
    Public dragVarToTable As Integer = -1
    Private varshow As Integer
    ' Menu index is created in mainFrame. Different variable types refer to list of index.
    ' Need to alter the variable to be a list which correponding the individual functions can be
    ' applied.
    Private menuObj(7) As ToolStripMenuItem
    ''' <summary>
    ''' Typed Object holding a boxed Integer 0, not an Integer field.
    ''' </summary>
    Private curHeadline = 0
    ' This is stupid code, but I have to do it for now. Maybe delete this ....
    Public lastActDiaglogue As Boolean
    ''' <summary>
    ''' Dim at class level declares a Private field, and without an As clause grp1, grp2, grp1upd,
    ''' grp2upd and psmooth are all typed Object, so any comparison or arithmetic on them is
    ''' late-bound and only checked at run time.
    ''' </summary>
    Dim grp1 = ""
    Dim grp2 = ""
    Dim grp1upd = 0
    Dim grp2upd = 0
    Dim psmooth = 1

    ''' <summary>
    ''' Every control field is Nothing until InitializeComponent runs, so any code that touches a
    ''' control in the constructor must come after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
