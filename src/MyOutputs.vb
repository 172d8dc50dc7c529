' Runs a chain of external programs from the application's Core folder to produce result files for
' the case held by a MySections object, then lists, filters and parses those files. Build stages
' the case in a "__" subfolder of the output folder. It runs PREQ and then PRNES and PRNET for
' each enabled bias direction, moves the results up into the output folder and reads them into a
' list of OutputFile entries with localized titles. FileList and DataList then work on that list
' and on single files, and Publish runs Build with a copy of the folder to another place. The
' cancel flag, the last exit code and the Updated flag are shared state checked between steps, and
' a Modified change in the sections clears the results so the next Build runs the programs again.
Option Explicit On
Imports Microsoft.VisualBasic.FileIO

Public Class MyOutputs

#Region " CONSTANTS "

    ''' <summary>
    ''' Written from the sections before the programs run. Like FAC_FILE it ends up in the output
    ''' folder, where ReadOutputDir deletes both, so neither appears in the file list.
    ''' </summary>
    Private Const CASE_FILE As String = "ALL.dat"
    ''' <summary>
    ''' Copied from the Core folder into the temporary folder at the start of every generating run.
    ''' </summary>
    Private Const FAC_FILE As String = "FAC.dat"
    ''' <summary>
    ''' The three programs are looked up in the Core folder, and each gets the temporary folder as
    ''' its first argument.
    ''' </summary>
    Private Const PREQ_FILE As String = "PREQ.exe"
    Private Const PRNES_FILE As String = "PRNES.exe"
    Private Const PRNET_FILE As String = "PRNET.exe"

    ''' <summary>
    ''' Folder name at the root of the drive that holds the system temp folder; OutputDirPath puts
    ''' the numbered output folders under it.
    ''' </summary>
    Private Const TEMP_DIR As String = "Temp"

#End Region

#Region " DELEGATES "

    ''' <summary>
    ''' Receives each piece of standard output read from a running program; once a program's stream
    ''' has ended the text can be empty.
    ''' </summary>
    Public Delegate Sub StatusEventHandler(ByVal msg As String)

#End Region

#Region " ENUMERATIONS "

    ''' <summary>
    ''' Chooses which list OptionList returns.
    ''' </summary>
    Public Enum OptionConstants
        Type
        Group
        Voltage
        Special
        Region
    End Enum

#End Region

#Region " STRUCTURES "

    ''' <summary>
    ''' One series from DataList: Xdata holds the first column of every accepted row and Ydata one
    ''' later column of the same rows, so both arrays have the same length.
    ''' </summary>
    Public Structure OutputData
        Dim Xdata() As Double
        Dim Ydata() As Double
    End Structure

    ''' <summary>
    ''' Title is a localized text from Language.ReadMessages, Name is the bare file name, and
    ''' Extension is everything after the first dot of Name, e.g. "01DT.2050" gives "2050".
    ''' </summary>
    Public Structure OutputFile
        Dim Title As String
        Dim Name As String
        Dim Extension As String
    End Structure

#End Region

#Region " PRIVATE VARIABLES "

    ''' <summary>
    ''' Declared WithEvents so its Changed event reaches m_objMySections_Changed.
    ''' </summary>
    Private WithEvents m_objMySections As MySections
    ''' <summary>
    ''' True only while a Build overload runs; because the long loops call DoEvents, other code can
    ''' run and see it set.
    ''' </summary>
    Private m_blnBuilding As Boolean
    ''' <summary>
    ''' Set by Cancel and by a failed publish copy; the copy loops, the folder scan and the process
    ''' waits check it, and BeginOutput or Build(fromDirPath) clears it.
    ''' </summary>
    Private m_blnCanceled As Boolean
    ''' <summary>
    ''' True when the file list matches the current sections, so Build skips the programs and only
    ''' rereads the folder.
    ''' </summary>
    Private m_blnUpdated As Boolean
    ''' <summary>
    ''' Exit code of the last program that finished; any nonzero value makes every later Execute
    ''' call do nothing until BeginOutput sets it back to 0.
    ''' </summary>
    Private m_intErrorCode As Integer
    ''' <summary>
    ''' Index of the numbered folder under TEMP_DIR; -1 means none has been claimed yet.
    ''' </summary>
    Private m_intOutputDirIndex As Integer = -1
    Private m_objOutputFileList As List(Of OutputFile) = New List(Of OutputFile)
    ''' <summary>
    ''' Explicit output folder, or Nothing to use the numbered folder.
    ''' </summary>
    Private m_strOutputDirPath As String
    ''' <summary>
    ''' Set only for the length of a Publish call; ReadOutputDir copies the output folder there when
    ''' it is not Nothing.
    ''' </summary>
    Private m_strPublishDirPath As String

#End Region

#Region " PUBLIC EVENTS "

    ''' <summary>
    ''' Raised on the calling thread for each read from a program's standard output.
    ''' </summary>
    Public Event Status As StatusEventHandler

#End Region

#Region " BEGIN:CONSTRUCTOR & DESTRUCTOR "

    Public Sub New(ByVal sections As MySections)

        m_objMySections = sections

    End Sub

#End Region

#Region " BEGIN:PUBLIC FUNCTIONS "

    ''' <summary>
    ''' Runs the programs only when Updated is False, then always rereads the output folder. Updated
    ''' afterwards is True unless the run or a publish copy was canceled; a nonzero ErrorCode does
    ''' not by itself clear it.
    ''' </summary>
    Public Sub Build()

        m_blnBuilding = True

        If Not m_blnUpdated Then
            BeginOutput()
            DoOutput()
            EndOutput()
        End If

        ReadOutputDir()
        m_blnUpdated = Not m_blnCanceled
        m_blnBuilding = False

    End Sub

    ''' <summary>
    ''' Loads results already on disk without running any program. Updated becomes True only when
    ''' the folder held at least one file other than ALL.dat and FAC.dat.
    ''' </summary>
    Public Sub Build(ByVal fromDirPath As String)

        m_blnBuilding = True
        ' A cancel of an earlier run does not apply to the files loaded here.
        m_blnCanceled = False
        m_strOutputDirPath = fromDirPath
        ReadOutputDir()
        m_blnUpdated = FileList().Count > 0
        m_blnBuilding = False

    End Sub

    Public ReadOnly Property Building() As Boolean
        Get
            Return m_blnBuilding
        End Get
    End Property

    ''' <summary>
    ''' Only sets a flag, which takes effect at the next check in a loop or process wait; because
    ''' those loops call DoEvents, a UI handler can call it while Build is still running.
    ''' </summary>
    Public Sub Cancel()

        m_blnCanceled = True

    End Sub

    ''' <summary>
    ''' Reads a space- or comma-separated text file from the output folder and turns its columns
    ''' into series that share the first column as X. The column count comes from the first line:
    ''' all of its fields for names starting with "BG", otherwise 2. Example: a BG file whose first
    ''' line is "0.1, 2 3" gives three columns and so two series, with Y taken from columns 1 and 2.
    ''' An empty file gives no columns and an empty list.
    ''' </summary>
    Public Function DataList(ByVal name As String) As List(Of OutputData)

        Dim colDataList As List(Of OutputData) = New List(Of OutputData)
        Dim arrDataPoints As List(Of Double()) = New List(Of Double())
        Dim intColNum As Integer
        Dim parser As TextFieldParser
        Dim colPoint As List(Of Double)
        Dim Num As Double
        Dim col As Integer

        parser = New TextFieldParser(My.Computer.FileSystem.CombinePath(OutputDirPath, name))
        ' LineNumber becomes -1 once the parser has reached the end of the file.
        While parser.LineNumber <> -1
            Dim arrCols As String() = parser.ReadLine.Split(New String() {" ", ","}, System.StringSplitOptions.RemoveEmptyEntries)

            ' Nothing for an Integer is 0, so this runs until a count is set: on the first line
            ' for ordinary files, and for BG files on the first line that has any field.
            If intColNum = Nothing Then
                If name.StartsWith("BG") Then
                    intColNum = arrCols.Length
                Else
                    intColNum = 2
                End If
            End If
            colPoint = New List(Of Double)
            For col = 0 To intColNum - 1
                ' Any failure, including a line with fewer fields than the column count, drops the
                ' whole row, so every stored row has exactly intColNum values; extra fields are
                ' ignored.
                Try
                    ' Dots are swapped for the current culture's decimal separator so that "2.5"
                    ' reads as 2.5 in any culture.
                    Num = Double.Parse(arrCols(col).Replace(".", Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator), Globalization.NumberStyles.Any)
                Catch
                    GoTo COL_FAIL
                End Try
                colPoint.Add(Num)
            Next
            arrDataPoints.Add(colPoint.ToArray)
COL_FAIL:
        End While
        parser.Close()
        ' Column 0 is reused as X for every series, so a two-column file gives one series and a
        ' file with n columns gives n - 1.
        For col = 1 To intColNum - 1
            Dim serData As OutputData = New OutputData
            Dim arrPoint As Double()

            colPoint = New List(Of Double)
            For Each arrPoint In arrDataPoints
                colPoint.Add(arrPoint(0))
            Next
            serData.Xdata = colPoint.ToArray
            colPoint = New List(Of Double)
            For Each arrPoint In arrDataPoints
                colPoint.Add(arrPoint(col))
            Next
            serData.Ydata = colPoint.ToArray
            colDataList.Add(serData)
        Next

        Return colDataList

    End Function

    ''' <summary>
    ''' Exit code of the last program that finished in the latest run, 0 when all succeeded or none
    ''' ran.
    ''' </summary>
    Public Function ErrorCode() As Integer

        Return m_intErrorCode

    End Function

    ''' <summary>
    ''' Returns the live list, not a copy, so the next ReadOutputDir or ResetData changes what
    ''' callers hold.
    ''' </summary>
    Public Function FileList() As List(Of OutputFile)

        Return m_objOutputFileList

    End Function

    ''' <summary>
    ''' Filters the full list by file family. indexType picks the family. For type 1, subIndexType
    ''' and value choose the voltage extension, specialIndexType the quantity, and region the
    ''' zero-based region that must match a two-digit name prefix. Files whose base name is "FF" are
    ''' never returned. An out-of-range selector throws ArgumentException only once a file is
    ''' examined, so an empty list never throws. The optional defaults select dark voltage 0, which
    ''' encodes as "2000", and special type 0.
    ''' </summary>
    Public Function FileList(ByVal indexType As Integer, Optional ByVal subIndexType As Integer = Nothing, Optional ByVal value As Double = Nothing, Optional ByVal specialIndexType As Integer = Nothing, Optional ByVal region As Integer = -1) As List(Of OutputFile)

        Dim colOutputFileList As List(Of OutputFile) = New List(Of OutputFile)

        For Each objOutputFile As OutputFile In FileList()
            Dim blnAddFile As Boolean

            blnAddFile = False
            Dim strExtension As String = objOutputFile.Extension
            Dim strFileName As String = objOutputFile.Name
            ' Base name is Name minus the dot and extension, e.g. "01DT.2050" gives "01DT".
            Dim strFileNameBase As String = objOutputFile.Name.Substring(0, strFileName.Length - (strExtension.Length + 1))
            If strFileNameBase = "FF" Then GoTo FILE_SKIP
            Select Case indexType
                Case 0      ' Are output files with the ".000" EXTENSION ?
                    blnAddFile = strExtension = "000"
                Case 1      ' Are output files about VOLTAGE ?
                    ' Substring(0, 2) needs a base name of at least two characters. The default
                    ' region of -1 compares against 0, so then only a "00" prefix counts as a
                    ' region file.
                    Dim blnIsRegionNum As Boolean = IsNumeric(strFileNameBase.Substring(0, 2))
                    Dim blnIsRegionFile As Boolean = blnIsRegionNum AndAlso Integer.Parse(strFileNameBase.Substring(0, 2)) = (region + 1)
                    Dim blnIsVoltageFile As Boolean

                    If strExtension <> "000" Then
                        Dim strVolt As String
                        Select Case subIndexType
                            Case 0  ' EACH DARK voltage in the output files
                                ' The extension packs the voltage into four characters: a lead
                                ' character for dark or light, sign and size, then the magnitude.
                                ' Dark 0.5 gives "0" & 50 formatted "00#" = "0050", dark 12 gives
                                ' "A120", dark -0.5 gives "2050", and dark -15 gives "4150". Zero
                                ' falls to the negative branch and gives "2000".
                                If value > 0 Then
                                    If value < 10 Then
                                        strVolt = "0" & (value * 100).ToString("00#")
                                    Else
                                        strVolt = "A" & (value * 10).ToString("0#")
                                    End If
                                ElseIf value > -10 Then
                                    strVolt = "2" & (Math.Abs(value) * 100).ToString("00#")
                                Else
                                    strVolt = "4" & (Math.Abs(value) * 10).ToString("0#")
                                End If
                                blnIsVoltageFile = strExtension = strVolt
                            Case 1  ' EACH LIGHT voltage in the output files
                                ' Light uses the same layout with lead characters 1, B, 3 and 5,
                                ' e.g. light 0.5 gives "1050" and light -15 gives "5150".
                                If value > 0 Then
                                    If value < 10 Then
                                        strVolt = "1" & (value * 100).ToString("00#")
                                    Else
                                        strVolt = "B" & (value * 10).ToString("0#")
                                    End If
                                ElseIf value > -10 Then
                                    strVolt = "3" & (Math.Abs(value) * 100).ToString("00#")
                                Else
                                    strVolt = "5" & (Math.Abs(value) * 10).ToString("0#")
                                End If
                                blnIsVoltageFile = strExtension = strVolt
                            Case 2      ' The special voltage "CONC. POINT" in the output files ("1000")
                                blnIsVoltageFile = strExtension = "1000"
                            Case 3      ' The special voltage "FLOW" in the output files ("FFFF")
                                blnIsVoltageFile = strExtension = "FFFF"
                            Case 4      ' The voltage "VOC" in the output files ("VOCV")
                                blnIsVoltageFile = strExtension = "VOCV"
                            Case Else
                                Throw New ArgumentException
                        End Select
                    Else
                        ' The "000" files carry no voltage, so no special type below can select
                        ' them.
                        blnIsVoltageFile = False
                    End If
                    ' Every special type needs the voltage test above. Types 3 to 13 also need the
                    ' region prefix and a two-letter suffix of the base name, e.g. "01DT.2050"
                    ' matches type 3 for region 0 and dark voltage -0.5.
                    Select Case specialIndexType
                        Case 0  ' Are output files about OPTIMAL VOLTAGES ?
                            Select Case strFileNameBase
                                ' These four names are left out of type 0, as is any name with a
                                ' numeric prefix.
                                Case "AUR", "RAR", "SRR", "DO"
                                Case Else : blnAddFile = blnIsVoltageFile AndAlso Not blnIsRegionNum
                            End Select
                        Case 1  ' Are output files about OPTIMAL POINTS & points for SC, CC & CS ?
                            Select Case strFileNameBase
                                Case "AUR", "RAR", "SRR" : blnAddFile = blnIsVoltageFile
                            End Select
                        Case 2  ' Are the output files pairs of "PEAKS (EFFICIENCY-VOLTAGE) & POINTS"?
                            blnAddFile = blnIsVoltageFile AndAlso strFileNameBase = "DO"
                        Case 3  ' Are the output files about DARK CURRENT DENSITY?
                            blnAddFile = blnIsVoltageFile AndAlso blnIsRegionFile AndAlso strFileNameBase.EndsWith("DT")
                        Case 4  ' Are the output files about DARK EFFICIENCY?
                            blnAddFile = blnIsVoltageFile AndAlso blnIsRegionFile AndAlso strFileNameBase.EndsWith("AT")
                        Case 5  ' Are the output files about IMPURITY IN DARK CURRENT DENSITY?
                            blnAddFile = blnIsVoltageFile AndAlso blnIsRegionFile AndAlso strFileNameBase.EndsWith("DM")
                        Case 6  ' Are the output files about IMPURITY IN DARK EFFICIENCY?
                            blnAddFile = blnIsVoltageFile AndAlso blnIsRegionFile AndAlso strFileNameBase.EndsWith("AM")
                        Case 7  ' Are the output files about GRAIN BOUNDARY CURRENT DENSITY?
                            blnAddFile = blnIsVoltageFile AndAlso blnIsRegionFile AndAlso strFileNameBase.EndsWith("DG")
                        Case 8  ' Are the output files about GRAIN BOUNDARY EFFICIENCY?
                            blnAddFile = blnIsVoltageFile AndAlso blnIsRegionFile AndAlso strFileNameBase.EndsWith("AG")
                        Case 9  ' Are the output files about GB-EFFECTIVE MINORITY-CARRIER DIFFUSION LENGTH?
                            blnAddFile = blnIsVoltageFile AndAlso blnIsRegionFile AndAlso (strFileNameBase.EndsWith("MG") OrElse strFileNameBase.EndsWith("0G") OrElse strFileNameBase.EndsWith("PG") OrElse strFileNameBase.EndsWith("MG"))
                        Case 10 ' Are the output files about CAPACITANCE?
                            blnAddFile = blnIsVoltageFile AndAlso blnIsRegionFile AndAlso strFileNameBase.EndsWith("CB")
                        Case 11 ' Are the output files about POTENTIAL?
                            blnAddFile = blnIsVoltageFile AndAlso blnIsRegionFile AndAlso strFileNameBase.EndsWith("VB")
                        Case 12 ' Are the output files about DISPLACEMENT CURRENT DENSITY?
                            blnAddFile = blnIsVoltageFile AndAlso blnIsRegionFile AndAlso strFileNameBase.EndsWith("DD")
                        Case 13 ' Are the output files about DISPLACEMENT EFFICIENCY?
                            blnAddFile = blnIsVoltageFile AndAlso blnIsRegionFile AndAlso strFileNameBase.EndsWith("DA")
                        Case 14 ' Are the output files about TRANSMITTANCE AND REFLECTANCE?
                            If blnIsVoltageFile AndAlso blnIsRegionFile AndAlso strFileNameBase.Length > 3 Then
                                ' Looks at the last three characters of the base, e.g. "01TRA"
                                ' gives "TRA".
                                Select Case strFileNameBase.Substring(strFileNameBase.Length - 3)
                                    Case "DOS", "TNT", "TPT", "TND", "TPD", "TNA", "TPA", "TUA", "TRA", "TRD", "TRT", "TRH"
                                        blnAddFile = True
                                End Select
                            End If
                        Case Else
                            Throw New ArgumentException
                    End Select
                Case 2      ' Are output files about JUNCTION ?
                    Select Case subIndexType
                        Case 0  ' Is an output file about the DARK JUNCTION ?
                            ' Junction files are matched by full name: these are the names
                            ' ExecutePRNES gives the renamed .DBF and .DBR results, plus .DBT
                            ' files that are left in place.
                            Select Case strFileName
                                Case "JD.F", "JD.R", "JD.DBT" : blnAddFile = True
                                Case "JL.DBT" : blnAddFile = CInt(m_objMySections.Section1.ILIGHT1) = 1
                            End Select
                        Case 1  ' Is an output file about the JUNCTION TO LIGHT ?
                            Select Case strFileName
                                Case "JR.F", "JR.R", "JR.DBT", "JJ.DBT" : blnAddFile = CInt(m_objMySections.Section1.IRSRSH) = 1
                            End Select
                        Case Else
                            Throw New ArgumentException
                    End Select
                Case 3      ' Are output files about GRID PATTERN ?
                    ' Grid pattern files end in "GN" before the extension DAT, e.g. "05GN.DAT",
                    ' whose title ReadOutputDir builds from the "05" prefix.
                    blnAddFile = strFileNameBase.EndsWith("GN") AndAlso _
                                   strExtension = "DAT"
                Case Else
                    Throw New ArgumentException
            End Select

            If blnAddFile Then colOutputFileList.Add(objOutputFile)
FILE_SKIP:
        Next

        Return colOutputFileList

    End Function

    ''' <summary>
    ''' Builds localized choice lists; any combination not handled returns an empty list. Counts are
    ''' fixed by the loops: Type has 4 entries, Group has 5 for typeIndex 1 and 2 for typeIndex 2,
    ''' and Special has 15 with the "none" entry first. The voltage and region lists come from the
    ''' sections.
    ''' </summary>
    Public Function OptionList(ByVal listOption As OptionConstants, Optional ByVal typeIndex As Integer = Nothing, Optional ByVal itemIndex As Integer = Nothing) As List(Of String)

        Dim items As List(Of String) = New List(Of String)

        Select Case listOption
            Case OptionConstants.Type
                For intIndex As Integer = 1 To 4
                    items.Add(Language.ReadMessages("msgOUTFILETYPE_" & intIndex.ToString))
                Next
            Case OptionConstants.Group
                Select Case typeIndex
                    Case 1
                        For intIndex As Integer = 1 To 2
                            items.Add(Language.ReadMessages("msgNONEQ_" & intIndex.ToString))
                        Next
                        For intIndex As Integer = 1 To 3
                            items.Add(Language.ReadMessages("msgDPEXT_" & intIndex.ToString))
                        Next
                    Case 2
                        For intIndex As Integer = 1 To 2
                            items.Add(Language.ReadMessages("msgCURVES_" & intIndex.ToString))
                        Next
                End Select
            Case OptionConstants.Voltage
                Select Case typeIndex
                    Case 1
                        Dim objSec2 As Section2 = m_objMySections.Section2
                        Select Case itemIndex
                            Case 0
                                ' One entry per value in VDARK or VLIGHT, in the current culture's
                                ' default number format.
                                For Each dblVolt As Double In objSec2.VDARK
                                    items.Add(dblVolt.ToString)
                                Next
                            Case 1
                                For Each dblVolt As Double In objSec2.VLIGHT
                                    items.Add(dblVolt.ToString)
                                Next
                        End Select
                End Select
            Case OptionConstants.Special
                Select Case typeIndex
                    Case 1
                        items.Add(Language.ReadMessages("msgNONE"))
                        For intIndex As Integer = 1 To 14
                            items.Add(Language.ReadMessages("msgSPECIAL_" & intIndex.ToString))
                        Next
                End Select
            Case OptionConstants.Region
                Select Case typeIndex
                    Case 1
                        ' The region list is offered only when itemIndex is above 2.
                        If itemIndex > 2 Then
                            items.AddRange(m_objMySections.Regions.ItemList())
                        End If
                End Select
        End Select

        Return items

    End Function

    ''' <summary>
    ''' Build runs with the publish folder set, so ReadOutputDir copies the output folder there, and
    ''' the field is cleared afterwards. The programs run only if Updated is False.
    ''' </summary>
    Public Sub Publish(ByVal publishDirPath As String)

        m_strPublishDirPath = publishDirPath
        Build()
        m_strPublishDirPath = Nothing

    End Sub

    ''' <summary>
    ''' Clears results so the next Build runs the programs again. The claimed folder index is kept,
    ''' so with no path given that Build empties and reuses the same numbered folder.
    ''' </summary>
    Public Sub ResetData(Optional ByVal outputDirPath As String = Nothing)

        m_strOutputDirPath = outputDirPath
        m_objOutputFileList.Clear()
        m_blnUpdated = False

    End Sub

    Public ReadOnly Property Updated() As Boolean
        Get
            Return m_blnUpdated
        End Get
    End Property

#End Region

#Region " BEGIN:PRIVATE FUNCTIONS "

    ''' <summary>
    ''' Only a change that leaves the sections Modified clears the results; ResetData with no
    ''' argument also drops any folder loaded by Build(fromDirPath).
    ''' </summary>
    Private Sub m_objMySections_Changed() Handles m_objMySections.Changed

        If m_objMySections.Modified Then
            ResetData()
        End If

    End Sub

#End Region

#Region " BEGIN:PRIVATE FUNCTIONS "

    ''' <summary>
    ''' Prepares a generating run: clears the cancel flag and error code, picks or empties the
    ''' output folder, then stages FAC.dat and the case text in the temporary folder for the
    ''' programs.
    ''' </summary>
    Private Sub BeginOutput()

        Dim blnNewOutputDir As Boolean

        m_blnCanceled = False
        m_intErrorCode = 0

        With My.Computer.FileSystem
            ' The first run takes the first free index from 00 to 99 and creates that folder. If
            ' all 100 exist, the index goes back to -1 and an exception is thrown. A folder given
            ' before that is taken only if it does not exist yet, so loaded results stay as they are.
            If m_intOutputDirIndex = -1 Then
                If m_strOutputDirPath IsNot Nothing AndAlso .DirectoryExists(m_strOutputDirPath) Then m_strOutputDirPath = Nothing
                ' Example: if 00 and 01 already exist, index 2 is claimed and the folder ending in
                ' Temp\02 is created.
                For intIndex As Integer = 0 To 99
                    My.Application.DoEvents()
                    m_intOutputDirIndex = intIndex
                    If Not .DirectoryExists(OutputDirPath) Then
                        .CreateDirectory(OutputDirPath)
                        blnNewOutputDir = True
                        Exit For
                    End If
                Next
                If Not blnNewOutputDir Then
                    m_intOutputDirIndex = -1
                    Throw New System.IO.DirectoryNotFoundException
                End If
            Else
                Dim strFileName As String
                ' GetFiles lists only the top level, so only files are deleted and subfolders
                ' stay.
                For Each strFileName In .GetFiles(OutputDirPath)
                    .DeleteFile(strFileName)
                    My.Application.DoEvents()
                Next
            End If
            .CopyFile(.CombinePath(WorkingDirPath, FAC_FILE), .CombinePath(TempDirPath, FAC_FILE))
            My.Application.DoEvents()
            ' The case text comes from m_objMySections.Read(True) and replaces any existing
            ' ALL.dat.
            .WriteAllText(.CombinePath(TempDirPath, CASE_FILE), m_objMySections.Read(True), False)
            My.Application.DoEvents()
        End With

    End Sub

    ''' <summary>
    ''' Decides from the sections which program runs are needed and runs them in order. Every
    ''' Execute call returns at once after a cancel or a nonzero exit code, so the first failure
    ''' skips all later runs.
    ''' </summary>
    Private Sub DoOutput()

        Dim blnDPEF_EXT As Boolean
        Dim blnDPST_RSH As Boolean
        Dim bytDPEF As Byte
        Dim blnFORW_VOLT As Boolean
        Dim blnREVE_VOLT As Boolean

        ' Regions are numbered from 1. Any region with IDEP other than 0 turns on two PREQ passes;
        ' a region with IDEP 4 or 6 turns on two passes for the later programs.
        Dim intNumReg As Integer = m_objMySections.Regions.Count
        For intReg As Integer = 1 To intNumReg
            If CInt(m_objMySections.Section5(intReg).IDEP) <> 0 Then
                blnDPEF_EXT = True
                Exit For
            End If
        Next

        For intReg As Integer = 1 To intNumReg
            Select Case CInt(m_objMySections.Section5(intReg).IDEP)
            Case 4, 6
                blnDPST_RSH = True
                Exit For
            End Select
        Next

        ' The forward pass runs when VOLT2 is positive and the reverse pass when VOLT1 is
        ' negative; with neither, only PREQ runs.
        With m_objMySections.Section1
            blnFORW_VOLT = .VOLT2 > 0
            blnREVE_VOLT = .VOLT1 < 0      ' Increasing negative value
        End With

        ' Example: IDEP values 0 and 4 with VOLT1 = -1 and VOLT2 = 1 run PREQ with 1 and 2. Then
        ' PRNES and PRNET run with passes 1 and 2 forward, and the same four runs follow in
        ' reverse. That is ten programs in all, each given DPEF 2.
        If blnDPEF_EXT Then
            ExecutePREQ(1)
            ExecutePREQ(2)
            bytDPEF = 2
        Else
            ExecutePREQ(0)
            bytDPEF = 0
        End If
        If blnDPST_RSH Then
            If blnFORW_VOLT Then
                ExecutePRNES(True, 1, bytDPEF)
                ExecutePRNES(True, 2, bytDPEF)
                ExecutePRNET(True, 1, bytDPEF)
                ExecutePRNET(True, 2, bytDPEF)
            End If
            If blnREVE_VOLT Then
                ExecutePRNES(False, 1, bytDPEF)
                ExecutePRNES(False, 2, bytDPEF)
                ExecutePRNET(False, 1, bytDPEF)
                ExecutePRNET(False, 2, bytDPEF)
            End If
        Else
            If blnFORW_VOLT Then
                ExecutePRNES(True, 0, bytDPEF)
                ExecutePRNET(True, 0, bytDPEF)
            End If
            If blnREVE_VOLT Then
                ExecutePRNES(False, 0, bytDPEF)
                ExecutePRNET(False, 0, bytDPEF)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Brings the results from the temporary folder into the output folder. Files already there
    ''' whose names start with "_" lose that character first, e.g. "_X.000" becomes "X.000". Every
    ''' file in the temporary folder then moves up, and the temporary folder is deleted even after a
    ''' cancel, with any error there ignored.
    ''' </summary>
    Private Sub EndOutput()

        With My.Computer.FileSystem
            Dim strFileName As String

            For Each strFileName In .GetFiles(OutputDirPath)
                If m_blnCanceled Then Exit For
                If .GetName(strFileName).StartsWith("_") Then
                    ' RenameFile takes only the new name, so the file stays in the same folder.
                    .RenameFile(strFileName, (.GetName(strFileName)).Substring(1))
                End If
                My.Application.DoEvents()
            Next
            For Each strFileName In .GetFiles(TempDirPath)
                If m_blnCanceled Then Exit For
                .MoveFile(strFileName, .CombinePath(OutputDirPath, .GetName(strFileName)))
                My.Application.DoEvents()
            Next
            Try
                .DeleteDirectory(TempDirPath, DeleteDirectoryOption.DeleteAllContents)
            Catch oExcept As System.Exception
            End Try
            My.Application.DoEvents()
        End With

    End Sub

    ''' <summary>
    ''' Runs PREQ.exe with the temporary folder and DPEF as arguments, e.g. "C:\Temp\00\__\ 2", and
    ''' relays its output through Status until it exits or Cancel is called.
    ''' </summary>
    Private Sub ExecutePREQ(ByVal DPEF As Byte)

        If Not m_blnCanceled Then
            If m_intErrorCode = 0 Then
                Dim strPROC_PATH As String = My.Computer.FileSystem.CombinePath(WorkingDirPath, PREQ_FILE)
                Dim objProc As Process = New Process

                objProc.StartInfo.FileName = strPROC_PATH
                objProc.StartInfo.WorkingDirectory = WorkingDirPath
                objProc.StartInfo.Arguments = TempDirPath & " " & DPEF.ToString
                objProc.StartInfo.CreateNoWindow = True
                objProc.StartInfo.RedirectStandardOutput = True
                objProc.StartInfo.UseShellExecute = False
                objProc.Start()
                ' ReadLine waits for the next line; once the stream has ended, ReadToEnd returns
                ' empty text, so Status can fire with "" until the process reports exit.
                Do
                    With objProc.StandardOutput
                        If .EndOfStream Then
                            RaiseEvent Status(.ReadToEnd)
                        Else
                            RaiseEvent Status(.ReadLine)
                        End If
                    End With
                    My.Application.DoEvents()
                Loop While Not m_blnCanceled AndAlso Not objProc.HasExited
                ' A finished process leaves its exit code for the next step to check. A process
                ' still running here was canceled and is killed, and ErrorCode keeps its prior
                ' value.
                If objProc.HasExited Then
                    m_intErrorCode = objProc.ExitCode
                    objProc.Close()
                Else
                    objProc.Kill()
                End If
                objProc.Dispose()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Works like ExecutePREQ but also passes the direction as FOR or REV and the pass number DPST,
    ''' e.g. "C:\Temp\00\__\ FOR 1 2". After a finished run that was not canceled, it gives the
    ''' junction result files their final names and deletes the other direction's files.
    ''' </summary>
    Private Sub ExecutePRNES(ByVal forwardVoltage As Boolean, ByVal DPST As SByte, ByVal DPEF As Byte)

        If Not m_blnCanceled Then
            If m_intErrorCode = 0 Then
                Dim strPROC_PATH As String = My.Computer.FileSystem.CombinePath(WorkingDirPath, PRNES_FILE)
                Dim objProc As Process = New Process
                Dim strVOLTAGE_TYPE As String = IIf(forwardVoltage, "FOR", "REV")

                objProc.StartInfo.FileName = strPROC_PATH
                objProc.StartInfo.WorkingDirectory = WorkingDirPath
                objProc.StartInfo.Arguments = TempDirPath & " " & strVOLTAGE_TYPE & " " & DPST.ToString & " " & DPEF.ToString
                objProc.StartInfo.CreateNoWindow = True
                objProc.StartInfo.RedirectStandardOutput = True
                objProc.StartInfo.UseShellExecute = False
                objProc.Start()
                Do
                    With objProc.StandardOutput
                        If .EndOfStream Then
                            RaiseEvent Status(.ReadToEnd)
                        Else
                            RaiseEvent Status(.ReadLine)
                        End If
                    End With
                    My.Application.DoEvents()
                Loop While Not m_blnCanceled AndAlso Not objProc.HasExited
                If objProc.HasExited Then
                    m_intErrorCode = objProc.ExitCode
                    objProc.Close()
                    ' This cleanup runs even when the exit code was nonzero.
                    If Not m_blnCanceled Then
                        With My.Computer.FileSystem
                            Dim strDbFileName As String

                            ' Forward runs keep JD.DBF and JR.DBF as JD.F and JR.F and delete
                            ' every .DBR; reverse runs keep the .DBR pair as JD.R and JR.R and
                            ' delete every .DBF.
                            If forwardVoltage Then
                                strDbFileName = .CombinePath(TempDirPath, "JD.DBF")
                                If .FileExists(strDbFileName) Then .RenameFile(strDbFileName, "JD.F")
                                strDbFileName = .CombinePath(TempDirPath, "JR.DBF")
                                If .FileExists(strDbFileName) Then .RenameFile(strDbFileName, "JR.F")
                                For Each strDbFileName In .GetFiles(TempDirPath, FileIO.SearchOption.SearchTopLevelOnly, New String() {"*.DBR"})
                                    .DeleteFile(strDbFileName)
                                Next
                            Else
                                strDbFileName = .CombinePath(TempDirPath, "JD.DBR")
                                If .FileExists(strDbFileName) Then .RenameFile(strDbFileName, "JD.R")
                                strDbFileName = .CombinePath(TempDirPath, "JR.DBR")
                                If .FileExists(strDbFileName) Then .RenameFile(strDbFileName, "JR.R")
                                For Each strDbFileName In .GetFiles(TempDirPath, FileIO.SearchOption.SearchTopLevelOnly, New String() {"*.DBF"})
                                    .DeleteFile(strDbFileName)
                                Next
                            End If
                            My.Application.DoEvents()
                        End With
                    End If
                Else
                    objProc.Kill()
                End If
                objProc.Dispose()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same launch, arguments and wait as ExecutePRNES; after a finished run that was not canceled
    ''' it only deletes the other direction's .DBR or .DBF files.
    ''' </summary>
    Private Sub ExecutePRNET(ByVal forwardVoltage As Boolean, ByVal DPST As SByte, ByVal DPEF As Byte)

        If Not m_blnCanceled Then
            If m_intErrorCode = 0 Then
                Dim strPROC_PATH As String = My.Computer.FileSystem.CombinePath(WorkingDirPath, PRNET_FILE)
                Dim objProc As Process = New Process
                Dim strVOLTAGE_TYPE As String = IIf(forwardVoltage, "FOR", "REV")

                objProc.StartInfo.FileName = strPROC_PATH
                objProc.StartInfo.WorkingDirectory = WorkingDirPath
                objProc.StartInfo.Arguments = TempDirPath & " " & strVOLTAGE_TYPE & " " & DPST.ToString & " " & DPEF.ToString
                objProc.StartInfo.CreateNoWindow = True
                objProc.StartInfo.RedirectStandardOutput = True
                objProc.StartInfo.UseShellExecute = False
                objProc.Start()
                Do
                    With objProc.StandardOutput
                        If .EndOfStream Then
                            RaiseEvent Status(.ReadToEnd)
                        Else
                            RaiseEvent Status(.ReadLine)
                        End If
                    End With
                    My.Application.DoEvents()
                Loop While Not m_blnCanceled AndAlso Not objProc.HasExited
                If objProc.HasExited Then
                    m_intErrorCode = objProc.ExitCode
                    objProc.Close()
                    If Not m_blnCanceled Then
                        With My.Computer.FileSystem
                            Dim strDbFileName As String

                            If forwardVoltage Then
                                For Each strDbFileName In .GetFiles(TempDirPath, FileIO.SearchOption.SearchTopLevelOnly, New String() {"*.DBR"})
                                    .DeleteFile(strDbFileName)
                                Next
                            Else
                                For Each strDbFileName In .GetFiles(TempDirPath, FileIO.SearchOption.SearchTopLevelOnly, New String() {"*.DBF"})
                                    .DeleteFile(strDbFileName)
                                Next
                            End If
                            My.Application.DoEvents()
                        End With
                    End If
                Else
                    objProc.Kill()
                End If
                objProc.Dispose()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the file list from the top level of the output folder, deleting ALL.dat and FAC.dat
    ''' there, then copies the folder when publishing. A cancel during the scan leaves the list
    ''' empty.
    ''' </summary>
    Private Sub ReadOutputDir()

        Dim strFile As String
        Dim strFileName As String
        Dim strFileNameBase As String
        Dim strExtension As String
        Dim objOutputFile As OutputFile

        m_objOutputFileList.Clear()
        For Each strFile In My.Computer.FileSystem.GetFiles(OutputDirPath)
            If m_blnCanceled Then Exit For
            strFileName = My.Computer.FileSystem.GetName(strFile)
            ' Base is the text before the first dot; a name with no dot makes Substring throw.
            strFileNameBase = strFileName.Substring(0, strFileName.IndexOf("."))
            If strFileName = CASE_FILE OrElse strFileName = FAC_FILE Then
                My.Computer.FileSystem.DeleteFile(strFile)
            Else
                objOutputFile = New OutputFile
                strExtension = strFileName.Remove(0, strFileNameBase.Length + 1)
                ' Titles come from message keys. A two-digit prefix with extension DAT gives
                ' msgGNX filled with "0." plus the digits, e.g. "05GN.DAT" gives "0.05". Other
                ' prefixed files use the rest of the base, e.g. "01DT.2050" gives key "msgDT".
                If IsNumeric(strFileNameBase.Substring(0, 2)) Then
                    If strExtension = "DAT" Then
                        objOutputFile.Title = String.Format(Language.ReadMessages("msgGNX"), "0." & strFileNameBase.Substring(0, 2))
                    Else
                        objOutputFile.Title = Language.ReadMessages("msg" & strFileNameBase.Substring(2))
                    End If
                ElseIf IsNumeric(strExtension) OrElse _
                        strExtension = "JSC" OrElse _
                        strExtension = "FFF" OrElse _
                        strExtension = "VOC" OrElse _
                        strExtension = "DAT" Then
                    ' Numeric extensions and JSC, FFF, VOC and DAT share one title per base name,
                    ' e.g. "AUR.2050" gives "msgAUR". Any other file uses its whole name, e.g.
                    ' "JD.F" gives "msgJD.F".
                    objOutputFile.Title = Language.ReadMessages("msg" & strFileNameBase)
                Else
                    objOutputFile.Title = Language.ReadMessages("msg" & strFileName)
                End If
                objOutputFile.Name = strFileName
                objOutputFile.Extension = strExtension
                m_objOutputFileList.Add(objOutputFile)
            End If
            My.Application.DoEvents()
        Next
        If m_blnCanceled Then
            m_objOutputFileList.Clear()
        ElseIf Not m_strPublishDirPath Is Nothing Then
            With My.Computer.FileSystem
                Dim colKeptFiles As New List(Of String)
                ' The files present before the copy are remembered so that a failed copy removes
                ' only what it added; files it replaced are not restored.
                If .DirectoryExists(m_strPublishDirPath) Then colKeptFiles.AddRange(.GetFiles(m_strPublishDirPath))
                Try
                    ' AllDialogs shows the Windows copy dialogs. A failure or a cancel there marks
                    ' the run as canceled, and the files that the copy brought are removed.
                    .CopyDirectory(OutputDirPath, m_strPublishDirPath, FileIO.UIOption.AllDialogs)
                Catch ex As Exception
                    Dim publishedFile As String
                    ' The list built above stays, but Build then sets Updated to False because of
                    ' this flag.
                    m_blnCanceled = True
                    If .DirectoryExists(m_strPublishDirPath) Then
                        For Each publishedFile In .GetFiles(m_strPublishDirPath)
                            If Not colKeptFiles.Contains(publishedFile) Then .DeleteFile(publishedFile)
                        Next
                    End If
                End Try
            End With
        End If

    End Sub

    ''' <summary>
    ''' With no explicit path the folder is built from the drive root of the system temp folder,
    ''' then TEMP_DIR, then the index in two digits, e.g. "C:\Temp\03". While the index is still -1,
    ''' the last part is "-01".
    ''' </summary>
    Private Function OutputDirPath() As String

        If m_strOutputDirPath Is Nothing Then
            With My.Computer.FileSystem
                Return .CombinePath(.CombinePath(.GetDriveInfo(.SpecialDirectories.Temp).Name, TEMP_DIR), m_intOutputDirIndex.ToString("00"))
            End With
        Else
            Return m_strOutputDirPath
        End If

    End Function

    ''' <summary>
    ''' The "__" subfolder of the output folder with a trailing separator, e.g. "C:\Temp\03\__\".
    ''' The programs get it as their first argument, and their results are collected from it.
    ''' </summary>
    Private Function TempDirPath() As String

        With My.Computer.FileSystem
            Return .CombinePath(OutputDirPath, "__") & System.IO.Path.DirectorySeparatorChar
        End With

    End Function

    ''' <summary>
    ''' "Core" folder beside the application; it holds the three programs and FAC.dat and is the
    ''' programs' working directory.
    ''' </summary>
    Private Function WorkingDirPath() As String

        Return My.Computer.FileSystem.CombinePath(My.Application.Info.DirectoryPath, "Core")

    End Function

#End Region

End Class
