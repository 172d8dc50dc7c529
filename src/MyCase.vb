' Holds one case: text sections loaded from a file, plus a set of outputs kept in a folder beside
' that file. Open reads the file into the sections and, if the outputs folder exists, builds the
' outputs from it. Save republishes or removes that folder, then writes the section text back. The
' Saved flag turns false when the sections report a real change outside Open. Section,
' output-status and file events are passed on to listeners, and Regions and Wavelengths are
' exposed from the sections for a property grid's editors.
Imports System.ComponentModel

Public Class MyCase
    Inherits BaseDescriptor
    Private WithEvents m_objMySections As New MySections
    ''' <summary>
    ''' Field initializers run in declaration order, so m_objMySections must be declared above this
    ''' line; otherwise the outputs would receive Nothing instead of the sections.
    ''' </summary>
    Private WithEvents m_objMyOutputs As New MyOutputs(m_objMySections)
    Private m_blnOpening As Boolean
    ''' <summary>
    ''' A new, empty case counts as saved until its sections change.
    ''' </summary>
    Private m_blnSaved As Boolean = True
    Private m_strFile As String
    Public Event Building(ByVal msg As String)
    Public Event FileChanged()
    Public Event SectionChanged()
    Public Class CaseException : Inherits Exception
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class
    <Browsable(False)> _
    Public ReadOnly Property File() As String
        Get
            Return m_strFile
        End Get
    End Property
    <CustomDescription("Regions"), CustomDisplayName("Regions"), CustomOrder(1), Editor(GetType(Damps.UIRegionsEditor), GetType(System.Drawing.Design.UITypeEditor)), TypeConverter(GetType(CustomEditorConverter))> _
    Public ReadOnly Property Regions() As Damps.MyRegions
        Get
            Return m_objMySections.Regions
        End Get
    End Property
    ''' <summary>
    ''' While m_blnOpening is True, section Changed events raised by loading do not mark the case
    ''' unsaved.
    ''' </summary>
    Public Sub Open(ByVal file As String)
        Dim strDir As String = OutputDir(file)
        m_blnOpening = True
        Try
            Dim objFileSystemProxy As MyServices.FileSystemProxy = My.Computer.FileSystem
            ' Each newline becomes vbLf, then each vbLf becomes Environment.NewLine, so mixed
            ' endings end up uniform. On Windows, "a" & vbLf & "b" & vbCrLf & "c" becomes "a" &
            ' vbCrLf & "b" & vbCrLf & "c".
            m_objMySections.Write(objFileSystemProxy.ReadAllText(file).Replace(Environment.NewLine, vbLf).Replace(vbLf, Environment.NewLine))
            If objFileSystemProxy.DirectoryExists(strDir) Then
                ' The outputs are built only when the folder from OutputDir already exists beside
                ' the file.
                Outputs.Build(strDir)
            End If
        Catch objCE As MySections.SectionException
            ' Only section parse errors are wrapped as CaseException; any other exception, such as
            ' from reading the file, propagates unchanged.
            Throw New CaseException(objCE.Message)
        Finally
            ' Finally also runs when loading throws, so File takes the new path and FileChanged
            ' fires either way.
            m_blnOpening = False
            m_strFile = file
            RaiseEvent FileChanged()
        End Try
    End Sub
    <CustomDescription("Outputs"), CustomDisplayName("Outputs"), CustomOrder(3), Editor(GetType(Damps.UIOutputsEditor), GetType(System.Drawing.Design.UITypeEditor)), TypeConverter(GetType(CustomEditorConverter))> _
    Public ReadOnly Property Outputs() As Damps.MyOutputs
        Get
            Return m_objMyOutputs
        End Get
    End Property
    Public Sub Refresh()
        RaiseEvent SectionChanged()
    End Sub
    <Browsable(False)> _
    Public ReadOnly Property Sections() As Damps.MySections
        Get
            Return m_objMySections
        End Get
    End Property
    Public Sub Save()
        ' Writes to the path from the last Open or successful Save.
        Save(m_strFile)
    End Sub
    Public Sub Save(ByVal file As String)
        Dim strDir As String = OutputDir(file)
        ' File reads Nothing while saving and gets its value back in Finally: the new path once the
        ' case is written, else the path it had before.
        Dim strSavedFile As String = m_strFile
        m_strFile = Nothing
        Try
            Dim objFileSystemProxy As MyServices.FileSystemProxy = My.Computer.FileSystem
            ' When the outputs are updated, the folder is emptied or created and then republished;
            ' otherwise any existing folder is deleted together with its contents.
            If Outputs.Updated Then
                If objFileSystemProxy.DirectoryExists(strDir) Then
                    ' GetFiles without a search option lists top-level files only, so subfolders
                    ' and their files are kept.
                    For Each strFile As String In objFileSystemProxy.GetFiles(strDir)
                        objFileSystemProxy.DeleteFile(strFile)
                    Next
                Else
                    objFileSystemProxy.CreateDirectory(strDir)
                End If
                Outputs.Publish(strDir)
            Else
                If objFileSystemProxy.DirectoryExists(strDir) Then
                    objFileSystemProxy.DeleteDirectory(strDir, FileIO.DeleteDirectoryOption.DeleteAllContents)
                End If
            End If
            ' The case text is written last, after its outputs, and the False argument overwrites
            ' any existing file rather than appending.
            objFileSystemProxy.WriteAllText(file, m_objMySections.Read(True), False)
            m_blnSaved = True
            strSavedFile = file
        Catch objEx As Exception
            ' The file and its outputs folder may be left half written, so the case is unsaved.
            m_blnSaved = False
            Throw New CaseException(objEx.Message)
        Finally
            m_strFile = strSavedFile
            RaiseEvent FileChanged()
        End Try
    End Sub
    <Browsable(False)> _
    Public ReadOnly Property Saved() As Boolean
        Get
            Return m_blnSaved
        End Get
    End Property
    Private Sub m_objMySections_Changed() Handles m_objMySections.Changed
        ' SectionChanged is raised for every change, but the case is marked unsaved only when the
        ' sections report Modified.
        If Not m_blnOpening AndAlso m_objMySections.Modified Then
            m_blnSaved = False
        End If
        RaiseEvent SectionChanged()
    End Sub
    Private Sub m_objMyOutputs_Status(ByVal msg As String) Handles m_objMyOutputs.Status
        RaiseEvent Building(msg)
    End Sub
    ''' <summary>
    ''' Open and Save both call this, so a case is always read from and published to the same
    ''' folder.
    ''' </summary>
    Private Function OutputDir(ByVal file As String) As String
        Dim objFileSystemProxy As MyServices.FileSystemProxy = My.Computer.FileSystem
        Dim strName As String = objFileSystemProxy.GetName(file)
        ' The folder name is the file name up to its first dot, beside the file. For example,
        ' C:\cases\run.v2.txt gives C:\cases\run. A name with no dot gives the whole name.
        Dim strBase As String = strName.Split("."c)(0)
        Dim strPath As String = objFileSystemProxy.GetParentPath(file)
        Return objFileSystemProxy.CombinePath(strPath, strBase)
    End Function
    <CustomDescription("Wavelengths"), CustomDisplayName("Wavelengths"), CustomOrder(2), Editor(GetType(Damps.UIWavelengthsEditor), GetType(System.Drawing.Design.UITypeEditor)), TypeConverter(GetType(CustomEditorConverter))> _
    Public ReadOnly Property Wavelengths() As Damps.MyWavelengths
        Get
            Return m_objMySections.Wavelengths
        End Get
    End Property
End Class
