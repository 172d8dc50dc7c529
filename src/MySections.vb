' Holds a parameter deck of ten sections and converts it in both directions. Read and the
' ReadSection methods render the section objects, the region list and the wavelength list as text.
' Write and the WriteSection methods parse edited text back into those same objects. Sections 5, 6
' and 10 exist once per region and are reached through MyRegions, while sections 7 to 10 carry one
' row per wavelength, which the Refresh methods keep aligned with MyWavelengths. Parsing is purely
' positional, so each WriteSection method must consume data lines in exactly the order its
' ReadSection twin emits them, and sections must run from 1 to 10 because later sections rely on
' counts and values parsed earlier. A failed parse records the failing line, so Read, ReadHtml and
' ReadRtf can return the user's own text with the failing part marked.
Imports System.IO
Imports System.ComponentModel
Imports System.Text
Imports Microsoft.VisualBasic.FileIO

''' <summary>
''' Owns the section objects and the region and wavelength lists. All text conversion goes through
''' the private SectionReader (object to text) and SectionWriter (text to object) classes declared
''' at the bottom.
''' </summary>
Public Class MySections


    ''' <summary>
    ''' Read and Write rethrow every failure as this type. Only the inner exception's message is
    ''' carried over; the inner exception's type and stack are not kept, so callers need to catch
    ''' just this one type.
    ''' </summary>
    Public Class SectionException
        Inherits Exception
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    ''' <summary>
    ''' Changed is raised after every Write whose text differs from the current text, whether or not
    ''' parsing succeeded. It is also forwarded when the region list or the wavelength list raises
    ''' its own Changed event.
    ''' </summary>
    Public Delegate Sub ChangedEventHandler()
    Public Event Changed As ChangedEventHandler

    ''' <summary>
    ''' The text always uses "." as its decimal point. SectionReader replaces the current culture's
    ''' separator with it, and SectionWriter.CurrentValue swaps it back before conversion. Under a
    ''' culture whose separator is ",", the value 1.5 is written as "1.5" rather than "1,5", which
    ''' would otherwise split into two fields.
    ''' </summary>
    Private Const DECIMAL_SEPARATOR_CHAR As String = "."
    ''' <summary>
    ''' A line starting with this character is a comment line. The parser skips it, and ReadHtml and
    ''' ReadRtf colour it green.
    ''' </summary>
    Private Const LINE_COMMENT_CHAR As String = "C"
    ''' <summary>
    ''' On a data line, everything from this character onward is the label. SectionWriter drops it
    ''' before splitting, so commas inside labels such as "VOLT1, VOLT2" never become extra fields.
    ''' </summary>
    Private Const PROPERTY_COMMENT_CHAR As String = "!"
    ''' <summary>
    ''' Separates the values on one data line, both when the text is produced and when it is parsed.
    ''' </summary>
    Private Const VALUES_SEPARATOR_CHAR As String = ","

    Public Sub New()

        ' The list is indexed by section number minus one. Slots 5, 6 and 10 stay Nothing because
        ' those sections are stored per region; Item(5) therefore returns Nothing, and callers
        ' must use Item(5, region) or Section5(region).
        Me.m_SectionList = New List(Of BaseDescriptor)

        Me.m_SectionList.Add(New Section1)
        ' DoEvents lets the application process pending window messages between the steps of a
        ' long build, so event handlers elsewhere may run in the middle of construction.
        My.Application.DoEvents()
        Me.m_SectionList.Add(New Section2)
        My.Application.DoEvents()
        Me.m_SectionList.Add(New Section3)
        My.Application.DoEvents()
        Me.m_SectionList.Add(New Section4)
        My.Application.DoEvents()
        Me.m_SectionList.Add(Nothing)
        My.Application.DoEvents()
        Me.m_SectionList.Add(Nothing)
        My.Application.DoEvents()
        Me.m_SectionList.Add(New Section7)
        My.Application.DoEvents()
        Me.m_SectionList.Add(New Section8)
        My.Application.DoEvents()
        Me.m_SectionList.Add(New Section9)
        My.Application.DoEvents()
        Me.m_SectionList.Add(Nothing)
        My.Application.DoEvents()

        ' Gives sections 7 to 10 one row per wavelength before the first rendering; otherwise
        ' ReadSection7 to ReadSection10 would emit rows that do not match the wavelength list.
        Me.RefreshWavelengths()

        ' Snapshot of the initial text, so that a later Write of identical text is recognised as
        ' unmodified. ErrorLineNumber is still 0 at this point, so Read renders the text fresh
        ' from the objects.
        Me.m_strCurrentText = Me.Read()

    End Sub

    ''' <summary>
    ''' Returns ten labels built from the msgSECTION text and the numbers 1 to 10. Index 0 of the
    ''' list corresponds to section 1, in line with the 1-based section numbers used by Item.
    ''' </summary>
    Public Shared Function ItemList() As List(Of String)
        Dim lstItems As New List(Of String)
        Dim intSectionIndex As Integer
        For intSectionIndex = 1 To 10
            lstItems.Add(Language.ReadMessages("msgSECTION") & " " & intSectionIndex.ToString)
        Next
        Return lstItems
    End Function

    ''' <summary>
    ''' True after a Write that received text different from the current text, even if that parse
    ''' failed. False after a Write of identical text, and False on a new instance.
    ''' </summary>
    Public ReadOnly Property Modified() As Boolean
        Get
            Return Me.m_blnModified
        End Get
    End Property

    ''' <summary>
    ''' With no pending error, renders the deck from the objects. Passing withComments as False
    ''' yields only the comma-separated data lines, without labels, headers or region markers. While
    ''' a parse error is pending, returns the exact text last passed to Write, ignoring
    ''' withComments, so the user can fix it.
    ''' </summary>
    Public Function Read(Optional ByVal withComments As Boolean = True) As String

        If Me.ErrorLineNumber = 0L Then
            ' Every ReadSection call appends to this one builder, so the call order below defines
            ' the line layout that Write later parses.
            Dim sr As New SectionReader(withComments)

            Try

                Me.ReadSection1(sr)
                My.Application.DoEvents()
                Me.ReadSection2(sr)
                My.Application.DoEvents()
                Me.ReadSection3(sr)
                My.Application.DoEvents()
                Me.ReadSection4(sr)
                My.Application.DoEvents()
                Me.ReadSection5(sr)
                My.Application.DoEvents()
                Me.ReadSection6(sr)
                My.Application.DoEvents()
                Me.ReadSection7(sr)
                My.Application.DoEvents()
                Me.ReadSection8(sr)
                My.Application.DoEvents()
                Me.ReadSection9(sr)
                My.Application.DoEvents()
                Me.ReadSection10(sr)
                My.Application.DoEvents()

            Catch exception As Exception

                ' Any failure while rendering, such as a Nothing value inside a section, surfaces
                ' here as a SectionException.
                Throw New SectionException(exception.Message)

            End Try

            ' The text ends with a line break, because every line is added with AppendLine.
            Return sr.Text
        Else
            Return Me.m_strCurrentText
        End If
    End Function

    ''' <summary>
    ''' Renders the text as HTML. "C" comment lines and the "!" label part of data lines are green,
    ''' and every line from the error line to the end is red. Blank lines are not shown, but they
    ''' count in the line numbers, as they do in ErrorLineNumber.
    ''' </summary>
    Public Function ReadHtml(ByVal title As String) As String

        ' Numbering starts at 1 and counts every line, matching the 1-based ErrorLineNumber that
        ' Write derives from the parser.
        Dim intLineNumber As Integer = 1
        Dim sbText As New StringBuilder
        sbText.Append("<html>")
        ' A title of Nothing becomes an empty title element.
        sbText.Append("<title>" & IIf(title Is Nothing, "", title).ToString & "</title>")
        sbText.Append("<body>")
        sbText.Append("<font face='Courier New' color='black'>")

        ' Splits on Environment.NewLine, the same break SectionReader writes, so that one array
        ' element corresponds to one line of text.
        For Each strLine As String In Me.Read.Split(New String() {System.Environment.NewLine}, StringSplitOptions.None)
            If strLine.Length = 0 Then intLineNumber += 1 : Continue For

            ' The error test comes first, so once the error line is reached, comment lines and
            ' labels are red as well.
            If (Me.ErrorLineNumber <> 0) AndAlso (intLineNumber >= Me.ErrorLineNumber) Then

                sbText.Append("<font color='red'>" & strLine & "</font>")

            ElseIf strLine.StartsWith(MySections.LINE_COMMENT_CHAR) Then

                sbText.Append("<font color=#008000>" & strLine & "</font>")

            Else

                ' Only the first "!" on a line splits it; the value part stays black and the rest
                ' of the line turns green.
                Dim intPropertyCommentIndex As Integer = strLine.IndexOf(MySections.PROPERTY_COMMENT_CHAR)

                If intPropertyCommentIndex >= 0 Then
                    sbText.Append(strLine.Substring(0, intPropertyCommentIndex) & "<font color=#008000>" & strLine.Substring(intPropertyCommentIndex) & "</font>")
                Else
                    sbText.Append(strLine)
                End If
            End If

            ' Each shown line ends with a break tag, because the split removed the original line
            ' breaks.
            sbText.Append("</br>")
            intLineNumber += 1
        Next

        sbText.Append("</font>")
        sbText.Append("</body>")
        sbText.Append("</html>")

        Return sbText.ToString
    End Function

    ''' <summary>
    ''' Builds the same coloured view as ReadHtml, but as RTF. It uses the same line counting, the
    ''' same skipping of blank lines and the same colouring priority.
    ''' </summary>
    Public Function ReadRtf() As String

        Dim intLineNumber As Integer = 1
        Dim sbText As New StringBuilder
        sbText.Append("{\rtf1\ansi\ansicpg1252\deff0\deflang3082{\fonttbl}")
        ' Colour table entry 1 is green (used by \cf1) and entry 2 is red (used by \cf2); \cf0
        ' switches back to the default colour after each coloured span.
        sbText.Append("{\colortbl;\red0\green128\blue0;\red255\green0\blue0;}")
        sbText.Append("\viewkind4\uc1\pard\f0\fs20")

        For Each strLine As String In Me.Read.Split(New String() {System.Environment.NewLine}, StringSplitOptions.None)
            ' Blank lines advance the counter but produce no paragraph, so the count stays aligned
            ' with ErrorLineNumber.
            If strLine.Length = 0 Then intLineNumber += 1 : Continue For

            If (Me.ErrorLineNumber <> 0) AndAlso (intLineNumber >= Me.ErrorLineNumber) Then

                ' From the error line onward, the whole line is red, including any comment or
                ' label.
                sbText.Append("\cf2 " & strLine & "\cf0 ")

            ElseIf strLine.StartsWith(MySections.LINE_COMMENT_CHAR) Then

                sbText.Append("\cf1 " & strLine & "\cf0 ")

            Else
                Dim intPropertyCommentIndex As Integer = strLine.IndexOf(MySections.PROPERTY_COMMENT_CHAR)

                If intPropertyCommentIndex >= 0 Then
                    ' Splits at the first "!", so only the label part turns green, exactly as in
                    ' ReadHtml.
                    sbText.Append(strLine.Substring(0, intPropertyCommentIndex) & "\cf1 " & strLine.Substring(intPropertyCommentIndex) & "\cf0 ")
                Else
                    sbText.Append(strLine)
                End If
            End If
            ' \par closes one paragraph per shown line.
            sbText.Append("\par ")
            intLineNumber += 1
        Next
        Return sbText.ToString
    End Function

    ''' <summary>
    ''' Parses text into the section objects. Identical text is a no-op apart from clearing
    ''' Modified. Otherwise, on success the stored text becomes the freshly rendered form. On
    ''' failure the text is kept as given, the failing line is recorded, and a SectionException is
    ''' thrown. Values parsed before the failure stay in the objects.
    ''' </summary>
    Public Sub Write(ByVal text As String)

        ' Exact string comparison, so even a difference in whitespace alone triggers a full parse.
        If Me.m_strCurrentText = text Then
            Me.m_blnModified = False
        Else
            ' The SectionWriter strips labels and prepares the parser at construction, before any
            ' section is read.
            Dim sr As New SectionWriter(text)
            Me.m_blnModified = True
            ' The error must be cleared before parsing, because Read at the end of the Try only
            ' re-renders when ErrorLineNumber is 0; otherwise it would return the stored text.
            Me.m_lngErrorLineNumber = 0
            ' Stored first so that, if parsing fails, Read returns the text the user actually
            ' typed.
            Me.m_strCurrentText = text

            Try
                ' Sections must run in this order. Section 1 sets the wavelength count, section 2
                ' uses section 1's voltages, and section 5 sets the region count used by sections
                ' 6 and 10. Section 7 sets the wavelength values that sections 8 to 10 are checked
                ' against.
                Me.WriteSection1(sr)
                My.Application.DoEvents()
                Me.WriteSection2(sr)
                My.Application.DoEvents()
                Me.WriteSection3(sr)
                My.Application.DoEvents()
                Me.WriteSection4(sr)
                My.Application.DoEvents()
                Me.WriteSection5(sr)
                My.Application.DoEvents()
                Me.WriteSection6(sr)
                My.Application.DoEvents()
                Me.WriteSection7(sr)
                My.Application.DoEvents()
                Me.WriteSection8(sr)
                My.Application.DoEvents()
                Me.WriteSection9(sr)
                My.Application.DoEvents()
                Me.WriteSection10(sr)
                My.Application.DoEvents()

                ' Success replaces the user's text with the rendered form, restoring standard
                ' labels, comments and number formatting. A later Write of that rendered text then
                ' counts as unmodified.
                Me.m_strCurrentText = Me.Read()

            Catch exception As Exception
                ' The parser's LineNumber reports the line after the one last read, so subtracting
                ' 1 gives the 1-based line that failed. Lines skipped as comments or blanks are
                ' still counted.
                Me.m_lngErrorLineNumber = (sr.LineNumber - 1)
                Throw New SectionException(exception.Message)
            Finally
                ' Runs on success and on failure alike, so the parser is always closed and Changed
                ' is raised for every non-identical Write.
                sr.Close()
                RaiseEvent Changed()
            End Try
        End If
    End Sub

    '#######################################################################################
    ' Sections Items
    '#######################################################################################
    Public ReadOnly Property Section1() As Section1
        Get
            ' Each typed accessor casts the list slot. The slot holds exactly the type created in
            ' the constructor, so the cast cannot fail for these numbers.
            Return DirectCast(Me.Item(1), Section1)
        End Get
    End Property
    Public ReadOnly Property Section2() As Section2
        Get
            Return DirectCast(Me.Item(2), Section2)
        End Get
    End Property
    Public ReadOnly Property Section3() As Section3
        Get
            Return DirectCast(Me.Item(3), Section3)
        End Get
    End Property
    Public ReadOnly Property Section4() As Section4
        Get
            Return DirectCast(Me.Item(4), Section4)
        End Get
    End Property
    ''' <summary>
    ''' Region numbers run from 1 to Regions.Count, matching the loops in the Read and Write
    ''' methods; the per-region object comes from MyRegions.
    ''' </summary>
    Public ReadOnly Property Section5(ByVal region As Integer) As Section5
        Get
            Return DirectCast(Me.Item(5, region), Section5)
        End Get
    End Property
    Public ReadOnly Property Section6(ByVal region As Integer) As Section6
        Get
            Return DirectCast(Me.Item(6, region), Section6)
        End Get
    End Property
    Public ReadOnly Property Section7() As Section7
        Get
            Return DirectCast(Me.Item(7), Section7)
        End Get
    End Property
    Public ReadOnly Property Section8() As Section8
        Get
            Return DirectCast(Me.Item(8), Section8)
        End Get
    End Property
    Public ReadOnly Property Section9() As Section9
        Get
            Return DirectCast(Me.Item(9), Section9)
        End Get
    End Property
    Public ReadOnly Property Section10(ByVal region As Integer) As Section10
        Get
            Return DirectCast(Me.Item(10, region), Section10)
        End Get
    End Property

    '#######################################################################################
    ' Regions Methods
    '#######################################################################################
    Public Function HasRegions(ByVal section As Integer) As Boolean
        ' Sections 5, 6 and 10 are the ones stored per region; Item and the Read and Write methods
        ' treat exactly these three differently.
        Return (section = 5) OrElse (section = 6) OrElse (section = 10)
    End Function
    Public ReadOnly Property Regions() As MyRegions
        Get
            Return Me.m_objMyRegions
        End Get
    End Property
    ''' <summary>
    ''' Declared WithEvents so that m_objMyRegions_Changed below runs when the region list changes.
    ''' </summary>
    Private WithEvents m_objMyRegions As New MyRegions

    '#######################################################################################
    ' Wavelength Methods
    '#######################################################################################
    Public ReadOnly Property Wavelengths() As MyWavelengths
        Get
            Return Me.m_objMyWavelengths
        End Get
    End Property
    ''' <summary>
    ''' Declared WithEvents so that m_objMyWavelengths_Changed re-aligns sections 7 to 10 when the
    ''' wavelengths change.
    ''' </summary>
    Private WithEvents m_objMyWavelengths As New MyWavelengths

#Region " Sections Items Methods "
    ''' <summary>
    ''' 1-based section number. A number outside 1 to 10 makes the list throw
    ''' ArgumentOutOfRangeException, and 5, 6 or 10 return Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal section As Integer) As BaseDescriptor
        Get
            Return Me.m_SectionList.Item(section - 1)
        End Get
    End Property
    ''' <summary>
    ''' For sections 5, 6 and 10 the region selects the object. For any other section the region
    ''' argument is ignored and the shared instance is returned.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal section As Integer, ByVal region As Integer) As BaseDescriptor
        Get
            Select Case section
                Case 5 : Return Me.m_objMyRegions.Item(region).Section5
                Case 6 : Return Me.m_objMyRegions.Item(region).Section6
                Case 10 : Return Me.m_objMyRegions.Item(region).Section10
                Case Else : Return Me.Item(section)
            End Select
        End Get
    End Property

#End Region

#Region "Private"

    '#######################################################################################

#Region " Regions "
    ''' <summary>
    ''' A region change only re-aligns section 10, because it is the only per-region section with
    ''' one row per wavelength. The change is then forwarded as this class's Changed event.
    ''' </summary>
    Private Sub m_objMyRegions_Changed() Handles m_objMyRegions.Changed
        Me.RefreshWavelengthsSection10()
        RaiseEvent Changed()
    End Sub
#End Region

    '#######################################################################################

#Region " Wavelength "
    ''' <summary>
    ''' A wavelength change affects every row-based section, so all of sections 7 to 10 are rebuilt
    ''' before Changed is forwarded.
    ''' </summary>
    Private Sub m_objMyWavelengths_Changed() Handles m_objMyWavelengths.Changed
        Me.RefreshWavelengths()
        RaiseEvent Changed()
    End Sub

    ''' <summary>
    ''' Rebuilds the rows of sections 7 to 10, in that order, so each has one row per wavelength,
    ''' keeping the old values wherever the wavelength is unchanged.
    ''' </summary>
    Private Sub RefreshWavelengths()
        Me.RefreshWavelengthsSection7()
        My.Application.DoEvents()
        Me.RefreshWavelengthsSection8()
        My.Application.DoEvents()
        Me.RefreshWavelengthsSection9()
        My.Application.DoEvents()
        Me.RefreshWavelengthsSection10()
        My.Application.DoEvents()
    End Sub

    Private Sub RefreshWavelengthsSection7()
        ' Works on clones, so the rows placed back into Items are copies rather than the original
        ' objects.
        Dim lstSectionVFLUX As New List(Of Section7.SectionVFLUX)

        ' Collects copies of the current rows before Items is cleared below; these copies are the
        ' only source of the old values.
        For Each objSectionVFLUX As Section7.SectionVFLUX In Me.Section7.Items
            lstSectionVFLUX.Add(objSectionVFLUX.Clone)
        Next

        Me.Section7.Items.Clear()
        Dim intWavelengthIndex As Integer
        ' Wavelengths are indexed from 1 and converted with CDbl. Rows come out in wavelength-list
        ' order, whatever order the old rows had.
        For intWavelengthIndex = 1 To Me.m_objMyWavelengths.Count
            Dim dblLambda As Double = CDbl(Me.m_objMyWavelengths(intWavelengthIndex))
            Dim blnFound As Boolean = False

            For Each objSectionVFLUX As Section7.SectionVFLUX In lstSectionVFLUX
                ' Exact Double equality decides whether an old row is kept. For example, old rows
                ' at 0.4 and 0.5 with wavelengths 0.5 and 0.6 give a kept 0.5 row with its flux
                ' values, plus a new default 0.6 row; the 0.4 row is dropped.
                If objSectionVFLUX.LAMBDA = dblLambda Then
                    Me.Section7.Items.Add(objSectionVFLUX)
                    blnFound = True
                    ' Stops at the first match. If the wavelength list holds the same value twice,
                    ' both positions receive the same clone object.
                    Exit For
                End If
            Next

            ' A wavelength with no old row gets a new row in which only LAMBDA is set; every other
            ' column keeps SectionVFLUX's defaults.
            If Not blnFound Then
                Dim objSectionVFLUX As New Section7.SectionVFLUX
                objSectionVFLUX.LAMBDA = dblLambda
                Me.Section7.Items.Add(objSectionVFLUX)
            End If

        Next
    End Sub


    ''' <summary>
    ''' Same matching as section 7, applied to the VFOL rows. W_EFOL and W_IFOL are not touched.
    ''' </summary>
    Private Sub RefreshWavelengthsSection8()
        Dim lstSectionVFOL As New List(Of Section8.SectionVFOL)
        For Each objSectionVFOL As Section8.SectionVFOL In Me.Section8.Items
            lstSectionVFOL.Add(objSectionVFOL.Clone)
        Next

        Me.Section8.Items.Clear()
        Dim intWavelengthIndex As Integer
        For intWavelengthIndex = 1 To Me.m_objMyWavelengths.Count
            Dim dblLambda As Double = CDbl(Me.m_objMyWavelengths(intWavelengthIndex))
            Dim blnFound As Boolean = False

            For Each objSectionVFOL As Section8.SectionVFOL In lstSectionVFOL
                If objSectionVFOL.LAMBDA = dblLambda Then
                    Me.Section8.Items.Add(objSectionVFOL)
                    blnFound = True
                    Exit For
                End If
            Next

            If Not blnFound Then
                Dim objSectionVFOL As New Section8.SectionVFOL
                objSectionVFOL.LAMBDA = dblLambda
                Me.Section8.Items.Add(objSectionVFOL)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same matching as section 7, applied to the VBOL rows. W_IBOL and W_EBOL are not touched.
    ''' </summary>
    Private Sub RefreshWavelengthsSection9()
        Dim lstSectionVBOL As New List(Of Section9.SectionVBOL)
        For Each objSectionVBOL As Section9.SectionVBOL In Me.Section9.Items
            lstSectionVBOL.Add(objSectionVBOL.Clone)
        Next

        Me.Section9.Items.Clear()
        Dim intWavelengthIndex As Integer
        For intWavelengthIndex = 1 To Me.m_objMyWavelengths.Count
            Dim dblLambda As Double = CDbl(Me.m_objMyWavelengths(intWavelengthIndex))
            Dim blnFound As Boolean = False

            For Each objSectionVBOL As Section9.SectionVBOL In lstSectionVBOL
                If objSectionVBOL.LAMBDA = dblLambda Then
                    Me.Section9.Items.Add(objSectionVBOL)
                    blnFound = True
                    Exit For
                End If
            Next

            If Not blnFound Then
                Dim objSectionVBOL As New Section9.SectionVBOL
                objSectionVBOL.LAMBDA = dblLambda
                Me.Section9.Items.Add(objSectionVBOL)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Repeats the section 7 matching separately for each region's section 10, so each region keeps
    ''' its own RILAM and ALPHA values per wavelength.
    ''' </summary>
    Private Sub RefreshWavelengthsSection10()
        Dim intRegionIndex As Integer

        For intRegionIndex = 1 To Me.m_objMyRegions.Count

            Dim objSection10 As Section10 = Me.Section10(intRegionIndex)
            Dim lstSectionVOP As New List(Of Section10.SectionVOP)

            For Each objSectionVOP As Section10.SectionVOP In objSection10.Items
                lstSectionVOP.Add(objSectionVOP.Clone)
            Next

            objSection10.Items.Clear()
            Dim intWavelengthIndex As Integer
            For intWavelengthIndex = 1 To Me.m_objMyWavelengths.Count
                Dim dblLambda As Double = CDbl(Me.m_objMyWavelengths(intWavelengthIndex))
                Dim blnFound As Boolean = False

                For Each objSectionVOP As Section10.SectionVOP In lstSectionVOP
                    If objSectionVOP.LAMBDA = dblLambda Then
                        objSection10.Items.Add(objSectionVOP)
                        blnFound = True
                        Exit For
                    End If
                Next

                If Not blnFound Then
                    Dim objSectionVOP As New Section10.SectionVOP
                    objSectionVOP.LAMBDA = dblLambda
                    objSection10.Items.Add(objSectionVOP)
                End If
            Next
        Next
    End Sub

#End Region

    Private Sub ReadSection1(ByVal sr As SectionReader)

        ' Section header lines; they are emitted only when comments are on, and the parser skips
        ' them.
        sr.Read(1, Language.ReadProperties("S1C1") & " - " & Language.ReadProperties("S1C2"))

        With Me.Section1
            ' The first argument becomes the label after "!", and the values are joined with
            ' commas in this order. WriteSection1 must read them back in exactly the same order.
            sr.Read("STV1, VJUMP1, STV2, VJUMP2, STV3, VJUMP3, STV4", .STV1, .VJUMP1, .STV2, .VJUMP2, .STV3, .VJUMP3, .STV4)
            sr.Read("VOLT1, VOLT2", .VOLT1, .VOLT2)

            ' Three string arguments produce three comment lines: a bare "C", the subtitle, and
            ' another bare "C". Data line positions are unaffected.
            sr.Read("", Language.ReadProperties("S1C3"), "")
            sr.Read("ILIGHT1, LIGHT-X-1", .ILIGHT1, .LIGHT_X_1)
            sr.Read("ILIGHT2, LIGHT-X-2", .ILIGHT2, .LIGHT_X_2)

            sr.Read("", Language.ReadProperties("S1C4") & " - " & Language.ReadProperties("S1C5"), "")
            sr.Read("NIP", .NIP)
            sr.Read("IRSRSH, RS, RSH", .IRSRSH, .RS, .RSH)

            sr.Read("", Language.ReadProperties("S1C6"), "")
            sr.Read("ISR", .ISR)
            ' NWAVES is not stored in Section1; it is the wavelength list's count. WriteSection1
            ' parses it back and resizes that list.
            sr.Read("NWAVES", Me.m_objMyWavelengths.Count)
            sr.Read("ISRBOTH, SRFLUX", .ISRBOTH, .SRFLUX)
        End With
    End Sub

    ''' <summary>
    ''' Each count is followed by that many single-value lines. Labels are numbered from 1, while
    ''' the arrays are indexed from 0.
    ''' </summary>
    Private Sub ReadSection2(ByVal sr As SectionReader)
        sr.Read(2, Language.ReadProperties("S2C1"))

        With Me.Section2
            sr.Read("NDARK", .NDARK)
            Dim intDarkIndex As Integer
            For intDarkIndex = 1 To .NDARK
                sr.Read("VDARK(" & intDarkIndex.ToString & ")", .VDARK(intDarkIndex - 1))
            Next

            sr.Read("NLIGHT", .NLIGHT)
            Dim intLightIndex As Integer
            For intLightIndex = 1 To .NLIGHT
                sr.Read("VLIGHT(" & intLightIndex.ToString & ")", .VLIGHT(intLightIndex - 1))
            Next

            sr.Read("NSR", .NSR)
            Dim intSRIndex As Integer
            For intSRIndex = 1 To .NSR
                sr.Read("VSR(" & intSRIndex.ToString & ")", .VSR(intSRIndex - 1))
            Next

            ' Comment lines only; NOUTFILE is the next data line.
            sr.Read("", Language.ReadProperties("S2C2"), "")
            sr.Read("NOUTFILE", .NOUTFILE)
        End With
    End Sub

    ''' <summary>
    ''' Emits ten data lines for Section3, separated by comment blocks. WriteSection3 consumes the
    ''' same ten data lines in the same order.
    ''' </summary>
    Private Sub ReadSection3(ByVal sr As SectionReader)
        sr.Read(3, Language.ReadProperties("S3C1"))

        With Me.Section3
            sr.Read("T", .T)
            sr.Read("IFFVOC", .IFFVOC)
            sr.Read("", Language.ReadProperties("S3C2") & " - " & Language.ReadProperties("S3C3"), "")
            sr.Read("PSIB0, SN0, SP0, RITOP", .PSIB0, .SN0, .SP0, .RITOP)
            sr.Read("PSIBL, SNL, SPL, RIBOT", .PSIBL, .SNL, .SPL, .RIBOT)
            sr.Read("", Language.ReadProperties("S3C4"), "")
            sr.Read("TFREEZ, IHDIP, SISIN", .TFREEZ, .IHDIP, .SISIN)
            sr.Read("DPEXT", .DPEXT)
            sr.Read("", Language.ReadProperties("S3C5"), "")
            sr.Read("POLFAC", .POLFAC)
            sr.Read("", Language.ReadProperties("S3C6"), "")
            sr.Read("SCA-MAXANG, SCA-MINANG", .SCA_MAXANG, .SCA_MINANG)
        End With
    End Sub

    ''' <summary>
    ''' Emits nine data lines for Section4. The label reads IFIEMO, but the field is IFIEMOB;
    ''' WriteSection4 reads the same field at the same position.
    ''' </summary>
    Private Sub ReadSection4(ByVal sr As SectionReader)
        sr.Read(4, Language.ReadProperties("S4C1"))

        With Me.Section4
            sr.Read("INTER", .INTER)
            sr.Read("IOLAY", .IOLAY)
            sr.Read("IS", .IS)
            sr.Read("ILBACK", .ILBACK)
            sr.Read("ISHIFTAL", .ISHIFTAL)
            sr.Read("", Language.ReadProperties("S4C2"), "")
            sr.Read("IGENREC", .IGENREC)
            sr.Read("IENERGY", .IENERGY)
            sr.Read("IFIEMO, REFFIELD", .IFIEMOB, .REFFIELD)
            sr.Read("ITUNN, IEFMA", .ITUNN, .IEFMA)
        End With
    End Sub

    Private Sub ReadSection5(ByVal sr As SectionReader)
        ' An empty comment still adds a bare "C" line after the header, unlike the Nothing passed
        ' for section 6.
        sr.Read(5, "")

        ' The region count comes from MyRegions, not from a section field; WriteSection5 resizes
        ' the region list from it.
        sr.Read("NRGS", Me.m_objMyRegions.Count)
        Dim intRegionIndex As Integer
        For intRegionIndex = 1 To Me.m_objMyRegions.Count
            With Me.Section5(intRegionIndex)
                ' Region marker comment line, emitted only when comments are on; it never counts
                ' as a data line.
                sr.Read(intRegionIndex)
                sr.Read("IAMP", .IAMP)
                sr.Read("IDEP", .IDEP)
                sr.Read("IFEPO", .IFEPO)
                sr.Read("ITUBA, ITURE", .ITUBA, .ITURE)
                sr.Read("ITAT", .ITAT)
                sr.Read("ITATFP", .ITATFP)
                sr.Read("IFIECS", .IFIECS)
                sr.Read("IFIEMO", .IFIEMO)
                sr.Read("IFIENCNV", .IFIENCNV)
                sr.Read("IDAUG, CNAUG, CPAUG", .IDAUG, .CNAUG, .CPAUG)
                sr.Read("IDREC, CDRAD, TAUMIN", .IDREC, .CDRAD, .TAUMIN)
                sr.Read("IBBTU, ABBT, BBBT, CBBT", .IBBTU, .ABBT, .BBBT, .CBBT)
                sr.Read("CLEN", .CLEN)
            End With
        Next
    End Sub

    '----------------------------------------------------------------------------

    Private Sub ReadSection6(ByVal sr As SectionReader)
        ' Nothing suppresses the extra comment line under the header. Sections 5 and 6 share the
        ' region count, so no NRGS line is emitted here.
        sr.Read(6, Nothing)

        Dim intRegionIndex As Integer
        For intRegionIndex = 1 To Me.m_objMyRegions.Count

            With Me.Section6(intRegionIndex)

                sr.Read(intRegionIndex)

                ' A single string argument is emitted as a comment line, so it does not shift the
                ' data lines.
                sr.Read(Language.ReadProperties("S6C1"))
                sr.Read("W-LAYER", .W_LAYER)

                With .GRID
                    sr.Read("NSTEP, IPEAK, STFACT", .NSTEP, .IPEAK, .STFACT)
                End With

                '------------------------------

                With .DL
                    sr.Read("DLVS", .DLVS)
                    ' With no donor levels, two placeholder lines are still emitted: ND followed
                    ' by three zeros, then three zeros. For example, ND = 5 gives "5,0,0,0" and
                    ' "0,0,0"; WriteSection6 keeps only the first field and skips the second line.
                    If CInt(.DLVS) = 0 Then
                        sr.Read("ND,EDOND,SDD,GR(ND)", .ND, 0, 0, 0)
                        sr.Read("DDF,DSIG/ND,DSIG/PD", 0, 0, 0)
                    Else
                        Dim strItem As String
                        Dim intLevelIndex As Integer

                        ' Each level takes two lines, for example DLVS = 2 gives ND(1), DDF(1),
                        ' ND(2), DDF(2) in that order.
                        For intLevelIndex = 1 To CInt(.DLVS)

                            strItem = "ND(" & intLevelIndex.ToString & "),"
                            strItem &= "EDOND(" & intLevelIndex.ToString & "),"
                            strItem &= "SDD(" & intLevelIndex.ToString & "),"
                            strItem &= "GR(ND)(" & intLevelIndex.ToString & ")"

                            With .DLEVELS(intLevelIndex - 1)
                                sr.Read(strItem, .ND, .EDOND, .SDD, .GR_ND)
                            End With

                            strItem = "DDF(" & intLevelIndex.ToString & "),"
                            strItem &= "DSIG/ND(" & intLevelIndex.ToString & "),"
                            strItem &= "DSIG/PD(" & intLevelIndex.ToString & ")"

                            With .DLEVELS(intLevelIndex - 1)
                                sr.Read(strItem, .DDF, .DSIG_ND, .DSIG_PD)
                            End With
                        Next
                    End If

                End With

                '------------------------------

                With .AL
                    sr.Read("ALVS", .ALVS)
                    ' Mirrors the donor block: zero acceptor levels still emit one line carrying
                    ' NA plus zeros and one line of zeros.
                    If CInt(.ALVS) = 0 Then
                        sr.Read("NA,EACPD,SDA,GR(NA)", .NA, 0, 0, 0)
                        sr.Read("ADF,DSIG/NA,DSIG/PA", 0, 0, 0)
                    Else
                        Dim strItem As String
                        Dim intLevelIndex As Integer

                        For intLevelIndex = 1 To CInt(.ALVS)

                            strItem = "NA(" & intLevelIndex.ToString & "),"
                            strItem &= "EACPD(" & intLevelIndex.ToString & "),"
                            strItem &= "SDA(" & intLevelIndex.ToString & "),"
                            strItem &= "GR(NA)(" & intLevelIndex.ToString & ")"

                            With .ALEVELS(intLevelIndex - 1)
                                sr.Read(strItem, .NA, .EACPD, .SDA, .GR_NA)
                            End With

                            strItem = "ADF(" & intLevelIndex.ToString & "),"
                            strItem &= "DSIG/NA(" & intLevelIndex.ToString & "),"
                            strItem &= "DSIG/PA(" & intLevelIndex.ToString & ")"

                            With .ALEVELS(intLevelIndex - 1)
                                sr.Read(strItem, .ADF, .DSIG_NA, .DSIG_PA)
                            End With
                        Next
                    End If
                End With

                '------------------------------

                sr.Read("", Language.ReadProperties("S6C2"), "")
                With .DG
                    sr.Read("NUMDG", .NUMDG)
                    Dim strItem As String
                    Dim intItemIndex As Integer

                    ' All first lines come before all second lines. With NUMDG = 2 the order is
                    ' NDG line for G-1, NDG line for G-2, GSIG line for G-1, GSIG line for G-2;
                    ' WriteSection6 loops the same way.
                    For intItemIndex = 1 To CInt(.NUMDG)
                        strItem = "NDG,PEDG,SDDG,GR(NDG),GR(PEDG),GR(SDDG)"
                        strItem &= " (G-" & intItemIndex.ToString & ")"

                        With .DGAUSSIANS(intItemIndex - 1)
                            sr.Read(strItem, .NDG, .PEDG, .SDDG, .GR_NDG, .GR_PEDG, .GR_SDDG)
                        End With

                    Next

                    For intItemIndex = 1 To CInt(.NUMDG)
                        strItem = "GSIG/ND,GSIG/PD,GR(GSIG/ND),GR(GSIG/PD)"
                        strItem &= " (G-" & intItemIndex.ToString & ")"

                        With .DGAUSSIANS(intItemIndex - 1)
                            sr.Read(strItem, .GSIG_ND, .GSIG_PD, .GR_GSIG_ND, .GR_GSIG_PD)
                        End With
                    Next
                End With

                '------------------------------

                With .AG
                    sr.Read("NUMAG", .NUMAG)
                    Dim strItem As String
                    Dim intItemIndex As Integer

                    ' Same two-pass layout as the donor Gaussians; NUMAG = 0 emits only the count
                    ' line.
                    For intItemIndex = 1 To CInt(.NUMAG)
                        strItem = "NAG,PEAG,SDAG,GR(NAG),GR(PEAG),GR(SDAG)"
                        strItem &= " (G-" & intItemIndex.ToString & ")"

                        With .AGAUSSIANS(intItemIndex - 1)
                            sr.Read(strItem, .NAG, .PEAG, .SDAG, .GR_NAG, .GR_PEAG, .GR_SDAG)
                        End With
                    Next

                    For intItemIndex = 1 To CInt(.NUMAG)
                        strItem = "GSIG/NA,GSIG/PA,GR(GSIG/NA),GR(GSIG/PA)"
                        strItem &= " (G-" & intItemIndex.ToString & ")"

                        With .AGAUSSIANS(intItemIndex - 1)
                            sr.Read(strItem, .GSIG_NA, .GSIG_PA, .GR_GSIG_NA, .GR_GSIG_PA)
                        End With
                    Next

                End With

                '------------------------------

                sr.Read("", Language.ReadProperties("S6C3"), "")
                With .TAILS
                    ' Four fixed lines for the tails, with no count in front; WriteSection6 reads
                    ' the same four lines in the same order.
                    sr.Read("GDO, GAO, GR(GDO), GR(GAO)", .GDO, .GAO, .GR_GDO, .GR_GAO)
                    sr.Read("ED, EA, GR(ED), GR(EA)", .ED, .EA, .GR_ED, .GR_EA)
                    sr.Read("TSIG/ND, TSIG/PD, GR(TSIG/ND), GR(TSIG/PD)", .TSIG_ND, .TSIG_PD, .GR_TSIG_ND, .GR_TSIG_PD)
                    sr.Read("TSIG/NA, TSIG/PA, GR(TSIG/NA), GR(TSIG/PA)", .TSIG_NA, .TSIG_PA, .GR_TSIG_NA, .GR_TSIG_PA)
                End With

                '------------------------------

                sr.Read("NTRAP", .NTRAP)
                With .MIDGAP
                    ' The midgap block follows the NTRAP line; WriteSection6 expects the same
                    ' order.
                    sr.Read("MDDS, MADS, EDA, GR(MDDS), GR(MADS), GR(EDA)", .MDDS, .MADS, .EDA, .GR_MDDS, .GR_MADS, .GR_EDA)
                    sr.Read("MSIG/ND, MISG/PD, GR(MSIG/ND), GR(MSIG/PD)", .MSIG_ND, .MISG_PD, .GR_MSIG_ND, .GR_MSIG_PD)
                    sr.Read("MSIG/NA, MISG/PA, GR(MSIG/NA), GR(MSIG/PA)", .MSIG_NA, .MISG_PA, .GR_MSIG_NA, .GR_MSIG_PA)
                End With

                '------------------------------

                sr.Read("", Language.ReadProperties("S6C4"), "")
                sr.Read("HCON, UCODP, GR(HCON), GR(UCODP)", .HCON, .UCODP, .GR_HCON, .GR_UCODP)
                sr.Read("EPDP, DELTADP, GR(EPDP), GR(DELTADP)", .EPDP, .DELTADP, .GR_EPDP, .GR_DELTADP)

                '------------------------------

                sr.Read("", Language.ReadProperties("S6C5"), "")

                With .EDOS
                    ' Each group of lines below keeps the field order used by WriteSection6;
                    ' reordering any of them on one side only shifts every later value.
                    sr.Read("NC, NV, GR(NC), GR(NV)", .NC, .NV, .GR_NC, .GR_NV)
                End With

                With .GAP
                    sr.Read("EG, EGOPT, GR(EG), GR(ALPHA)", .EG, .EGOPT, .GR_EG, .GR_ALPHA)
                    sr.Read("AEGOPT, DEGOPT", .AEGOPT, .DEGOPT)
                End With

                With .AFF
                    sr.Read("EAFF, GR(EAFF)", .EAFF, .GR_EAFF)
                    sr.Read("EPS, GR(EPS)", .EPS, .GR_EPS)
                End With

                With .FCM
                    sr.Read("EMOB, HMOB, GR(EMOB), GR(HMOB)", .EMOB, .HMOB, .GR_EMOB, .GR_HMOB)
                End With

                '------------------------------

                sr.Read("", Language.ReadProperties("S6C6"), "")

                With .EMASSES
                    sr.Read("EEFM, HEFM, GR(EEFM), GR(HEFM)", .EEFM, .HEFM, .GR_EEFM, .GR_HEFM)
                End With

                With .MTUNN
                    sr.Read("RLOC/MT, DLOC/MT, GR(RLOC), GR(DLOC)", .RLOC_MT, .DLOC_MT, .GR_RLOC, .GR_DLOC)
                End With

                '------------------------------

                sr.Read("", Language.ReadProperties("S6C7"), "")
                ' This is the last data line of each region; the next region's data follows.
                sr.Read("SCA-MAXANG, SCA-MINANG", .SCA_MAXANG, .SCA_MINANG)

            End With
        Next
    End Sub

    '----------------------------------------------------------------------------

    Private Sub ReadSection7(ByVal sr As SectionReader)

        ' The column names are a comment line placed under the header, since section 7 has no
        ' labels of its own.
        sr.Read(7, "LAMBDA,FLUX(1),IFLUX,FILTER,FLUX(2)")

        With Me.Section7
            Dim intWavelengthIndex As Integer
            ' Rows come from Items, which the Refresh methods keep at one row per wavelength.
            For intWavelengthIndex = 1 To .Items.Count
                With .Items(intWavelengthIndex - 1)
                    ' Five values on one line, labelled LAMBDA(i) with i starting at 1.
                    ' WriteSection7 takes the first value as the wavelength itself.
                    sr.Read("LAMBDA(" & intWavelengthIndex.ToString & ")", .LAMBDA, .FLUX_1, .IFLUX, .FILTER, .FLUX_2)
                End With
            Next
        End With

    End Sub

    Private Sub ReadSection8(ByVal sr As SectionReader)

        sr.Read(8, "LAMBDA,N-EFOL,K-EFOL,N-IFOL,K-IFOL")

        With Me.Section8
            ' The W values come before the rows and are not repeated for each wavelength.
            sr.Read("W(EFOL), W(IFOL)", .W_EFOL, .W_IFOL)

            Dim intWavelengthIndex As Integer

            For intWavelengthIndex = 1 To .Items.Count
                With .Items(intWavelengthIndex - 1)
                    sr.Read("LAMBDA(" & intWavelengthIndex.ToString & ")", .LAMBDA, .N_EFOL, .K_EFOL, .N_IFOL, .K_IFOL)
                End With
            Next
        End With
    End Sub

    Private Sub ReadSection9(ByVal sr As SectionReader)

        sr.Read(9, "LAMBDA,N-IBOL,K-IBOL,N-EBOL,K-EBOL")

        With Me.Section9
            ' The W line comes first and is followed by one row per wavelength, mirroring section
            ' 8.
            sr.Read("W(IBOL), W(EBOL)", .W_IBOL, .W_EBOL)

            Dim intWavelengthIndex As Integer
            For intWavelengthIndex = 1 To .Items.Count
                With .Items(intWavelengthIndex - 1)
                    sr.Read("LAMBDA(" & intWavelengthIndex.ToString & ")", .LAMBDA, .N_IBOL, .K_IBOL, .N_EBOL, .K_EBOL)
                End With
            Next
        End With

    End Sub

    Private Sub ReadSection10(ByVal sr As SectionReader)
        ' The column comment is written once, and each region's rows follow that region's marker.
        sr.Read(10, "LAMBDA,RILAM,ALPHA")

        Dim intRegionIndex As Integer
        For intRegionIndex = 1 To Me.m_objMyRegions.Count

            Dim objSection10 As Section10 = Me.Section10(intRegionIndex)

            With objSection10
                sr.Read(intRegionIndex)
                Dim intWavelengthIndex As Integer
                ' Each region's rows come from that region's own Section10 Items, so their lengths
                ' follow the wavelength list after each refresh.
                For intWavelengthIndex = 1 To .Items.Count
                    With .Items(intWavelengthIndex - 1)
                        sr.Read("LAMBDA(" & intWavelengthIndex.ToString & ")", .LAMBDA, .RILAM, .ALPHA)
                    End With
                Next
            End With
        Next

    End Sub

    ''' <summary>
    ''' Consumes the nine data lines of section 1 in the order ReadSection1 emits them. Comment
    ''' lines are skipped by the parser, not by this code.
    ''' </summary>
    Private Sub WriteSection1(ByVal sw As SectionWriter)
        Dim objSection1 As Section1 = Me.Section1

        sw.NextLine()
        ' Write takes its argument ByRef and assigns the parsed field, so each call both reads a
        ' field and stores it; a missing field raises an error.
        sw.Write(objSection1.STV1)
        sw.Write(objSection1.VJUMP1)
        sw.Write(objSection1.STV2)
        sw.Write(objSection1.VJUMP2)
        sw.Write(objSection1.STV3)
        sw.Write(objSection1.VJUMP3)
        sw.Write(objSection1.STV4)

        sw.NextLine()
        sw.Write(objSection1.VOLT1)
        sw.Write(objSection1.VOLT2)

        sw.NextLine()
        sw.Write(objSection1.ILIGHT1)
        sw.Write(objSection1.LIGHT_X_1)

        sw.NextLine()
        sw.Write(objSection1.ILIGHT2)
        sw.Write(objSection1.LIGHT_X_2)

        sw.NextLine()
        sw.Write(objSection1.NIP)

        sw.NextLine()
        sw.Write(objSection1.IRSRSH)
        sw.Write(objSection1.RS)
        sw.Write(objSection1.RSH)

        sw.NextLine()
        sw.Write(objSection1.ISR)

        sw.NextLine()
        ' A local receives NWAVES, since no section field stores it.
        Dim intNWAVES As Integer
        sw.Write(intNWAVES)
        ' Resizing here fixes how many rows sections 7 to 10 read later in this same Write.
        Me.m_objMyWavelengths.Resize(intNWAVES)

        sw.NextLine()
        sw.Write(objSection1.ISRBOTH)
        sw.Write(objSection1.SRFLUX)
    End Sub

    ''' <summary>
    ''' Each count is parsed before its values, and its value decides how many single-value lines
    ''' follow. The arrays are indexed from 0.
    ''' </summary>
    Private Sub WriteSection2(ByVal sw As SectionWriter)
        Dim objSection2 As Section2 = Me.Section2
        Dim intDarkIndex As Integer
        Dim intLightIndex As Integer
        Dim intSRIndex As Integer

        sw.NextLine()
        sw.Write(objSection2.NDARK)

        If (objSection2.NDARK > 0) Then
            ' Only positive counts enter the loop. A count of 0 is followed directly by the next
            ' count line.
            For intDarkIndex = 0 To (objSection2.NDARK - 1)
                sw.NextLine()
                sw.Write(objSection2.VDARK(intDarkIndex))
            Next
        End If

        sw.NextLine()
        sw.Write(objSection2.NLIGHT)

        If (objSection2.NLIGHT > 0) Then
            For intLightIndex = 0 To (objSection2.NLIGHT - 1)
                sw.NextLine()
                sw.Write(objSection2.VLIGHT(intLightIndex))
            Next
        End If

        sw.NextLine()
        sw.Write(objSection2.NSR)

        If (objSection2.NSR > 0) Then
            For intSRIndex = 0 To (objSection2.NSR - 1)
                sw.NextLine()
                sw.Write(objSection2.VSR(intSRIndex))
            Next
        End If

        'ordeno los voltajes
        objSection2.SortValues(Me.Section1.VOLT1, Me.Section1.VOLT2)

        ' NOUTFILE comes after the sorting step above. That step reads VOLT1 and VOLT2, so section
        ' 1 must have been parsed before section 2.
        sw.NextLine()
        sw.Write(objSection2.NOUTFILE)
    End Sub

    ''' <summary>
    ''' Ten data lines in the same order as ReadSection3; the comment blocks between them are
    ''' skipped by the parser.
    ''' </summary>
    Private Sub WriteSection3(ByVal sw As SectionWriter)
        Dim objSection3 As Section3 = Me.Section3

        sw.NextLine()
        sw.Write(objSection3.T)


        sw.NextLine()
        sw.Write(objSection3.IFFVOC)

        sw.NextLine()
        sw.Write(objSection3.PSIB0)
        sw.Write(objSection3.SN0)
        sw.Write(objSection3.SP0)
        sw.Write(objSection3.RITOP)

        sw.NextLine()
        sw.Write(objSection3.PSIBL)
        sw.Write(objSection3.SNL)
        sw.Write(objSection3.SPL)
        sw.Write(objSection3.RIBOT)

        sw.NextLine()
        sw.Write(objSection3.TFREEZ)
        sw.Write(objSection3.IHDIP)
        sw.Write(objSection3.SISIN)

        sw.NextLine()
        sw.Write(objSection3.DPEXT)


        sw.NextLine()
        sw.Write(objSection3.POLFAC)

        sw.NextLine()
        sw.Write(objSection3.SCA_MAXANG)
        sw.Write(objSection3.SCA_MINANG)
    End Sub

    ''' <summary>
    ''' Nine data lines, one per NextLine, matching ReadSection4 position by position.
    ''' </summary>
    Private Sub WriteSection4(ByVal sw As SectionWriter)
        Dim objSection4 As Section4 = Me.Section4

        sw.NextLine()
        sw.Write(objSection4.INTER)

        sw.NextLine()
        sw.Write(objSection4.IOLAY)

        sw.NextLine()
        sw.Write(objSection4.IS)

        sw.NextLine()
        sw.Write(objSection4.ILBACK)

        sw.NextLine()
        sw.Write(objSection4.ISHIFTAL)

        sw.NextLine()
        sw.Write(objSection4.IGENREC)

        sw.NextLine()
        sw.Write(objSection4.IENERGY)

        sw.NextLine()
        sw.Write(objSection4.IFIEMOB)
        sw.Write(objSection4.REFFIELD)

        sw.NextLine()
        sw.Write(objSection4.ITUNN)
        sw.Write(objSection4.IEFMA)
    End Sub

    ''' <summary>
    ''' Parses the region count and then one block per region, in the order ReadSection5 emits them.
    ''' </summary>
    Private Sub WriteSection5(ByVal sw As SectionWriter)

        sw.NextLine()
        Dim intNRGS As Integer
        ' The count goes into a local first, because it drives the region list rather than a
        ' section field.
        sw.Write(intNRGS)
        ' The region list is resized before any Section5, Section6 or Section10 access, because
        ' those accessors index into it. Sections 6 and 10 reuse this count and read no count line
        ' of their own.
        Me.m_objMyRegions.Resize(intNRGS)

        Dim intRegionIndex As Integer
        For intRegionIndex = 1 To Me.m_objMyRegions.Count

            With Me.Section5(intRegionIndex)

                sw.NextLine()
                sw.Write(.IAMP)

                sw.NextLine()
                sw.Write(.IDEP)

                sw.NextLine()
                sw.Write(.IFEPO)

                sw.NextLine()
                sw.Write(.ITUBA)
                sw.Write(.ITURE)

                sw.NextLine()
                sw.Write(.ITAT)

                sw.NextLine()
                sw.Write(.ITATFP)

                sw.NextLine()
                sw.Write(.IFIECS)

                sw.NextLine()
                sw.Write(.IFIEMO)

                sw.NextLine()
                sw.Write(.IFIENCNV)

                sw.NextLine()
                sw.Write(.IDAUG)
                sw.Write(.CNAUG)
                sw.Write(.CPAUG)

                sw.NextLine()
                sw.Write(.IDREC)
                sw.Write(.CDRAD)
                sw.Write(.TAUMIN)

                sw.NextLine()
                sw.Write(.IBBTU)
                sw.Write(.ABBT)
                sw.Write(.BBBT)
                sw.Write(.CBBT)

                sw.NextLine()
                sw.Write(.CLEN)
            End With
        Next
    End Sub

    ''' <summary>
    ''' Walks the regions set by WriteSection5, in the same line order as ReadSection6.
    ''' </summary>
    Private Sub WriteSection6(ByVal sw As SectionWriter)
        Dim intRegionIndex As Integer

        For intRegionIndex = 1 To Me.m_objMyRegions.Count

            With Me.Section6(intRegionIndex)

                sw.NextLine()
                sw.Write(.W_LAYER)

                With .GRID
                    sw.NextLine()
                    sw.Write(.NSTEP)
                    sw.Write(.IPEAK)
                    sw.Write(.STFACT)
                End With

                '------------------------------

                With .DL
                    Dim intLevelIndex As Integer
                    sw.NextLine()
                    sw.Write(.DLVS)

                    ' Zero levels mean the placeholder pair: only ND is taken from the first line,
                    ' and the next NextLine simply discards the zeros line, leaving the three
                    ' trailing zeros unused.
                    If CInt(.DLVS) = 0 Then
                        sw.NextLine()
                        sw.Write(.ND)
                        sw.NextLine()

                    Else
                        ' Two lines per level, in the order ReadSection6 emits them; a count
                        ' larger than the DLEVELS storage fails at the index access.
                        For intLevelIndex = 0 To (CInt(.DLVS) - 1)

                            With .DLEVELS(intLevelIndex)
                                sw.NextLine()
                                sw.Write(.ND)
                                sw.Write(.EDOND)
                                sw.Write(.SDD)
                                sw.Write(.GR_ND)

                                sw.NextLine()
                                sw.Write(.DDF)
                                sw.Write(.DSIG_ND)
                                sw.Write(.DSIG_PD)
                            End With
                        Next
                    End If
                End With

                '------------------------------

                With .AL
                    sw.NextLine()
                    sw.Write(.ALVS)
                    Dim intLevelIndex As Integer
                    ' Same placeholder handling as the donor levels: NA is taken, and the line of
                    ' zeros is skipped.
                    If CInt(.ALVS) = 0 Then
                        sw.NextLine()
                        sw.Write(.NA)
                        sw.NextLine()
                    Else
                        For intLevelIndex = 0 To (CInt(.ALVS) - 1)
                            With .ALEVELS(intLevelIndex)
                                sw.NextLine()
                                sw.Write(.NA)
                                sw.Write(.EACPD)
                                sw.Write(.SDA)
                                sw.Write(.GR_NA)

                                sw.NextLine()
                                sw.Write(.ADF)
                                sw.Write(.DSIG_NA)
                                sw.Write(.DSIG_PA)
                            End With
                        Next
                    End If
                End With

                '------------------------------

                With .DG
                    Dim intItemIndex As Integer

                    sw.NextLine()
                    sw.Write(.NUMDG)

                    ' First pass over the NUMDG line pairs; the second loop below reads the GSIG
                    ' lines. Interleaving the two would misassign every field.
                    For intItemIndex = 0 To (CInt(.NUMDG) - 1)
                        With .DGAUSSIANS(intItemIndex)
                            sw.NextLine()
                            sw.Write(.NDG)
                            sw.Write(.PEDG)
                            sw.Write(.SDDG)
                            sw.Write(.GR_NDG)
                            sw.Write(.GR_PEDG)
                            sw.Write(.GR_SDDG)
                        End With
                    Next

                    For intItemIndex = 0 To (CInt(.NUMDG) - 1)
                        With .DGAUSSIANS(intItemIndex)
                            sw.NextLine()
                            sw.Write(.GSIG_ND)
                            sw.Write(.GSIG_PD)
                            sw.Write(.GR_GSIG_ND)
                            sw.Write(.GR_GSIG_PD)
                        End With
                    Next
                End With


                With .AG
                    Dim intItemIndex As Integer

                    sw.NextLine()
                    sw.Write(.NUMAG)

                    ' Same two-pass layout as the donor Gaussians, reading NAG lines first and
                    ' then GSIG lines.
                    For intItemIndex = 0 To (CInt(.NUMAG) - 1)
                        With .AGAUSSIANS(intItemIndex)
                            sw.NextLine()
                            sw.Write(.NAG)
                            sw.Write(.PEAG)
                            sw.Write(.SDAG)
                            sw.Write(.GR_NAG)
                            sw.Write(.GR_PEAG)
                            sw.Write(.GR_SDAG)
                        End With
                    Next

                    For intItemIndex = 0 To (CInt(.NUMAG) - 1)
                        With .AGAUSSIANS(intItemIndex)
                            sw.NextLine()
                            sw.Write(.GSIG_NA)
                            sw.Write(.GSIG_PA)
                            sw.Write(.GR_GSIG_NA)
                            sw.Write(.GR_GSIG_PA)
                        End With
                    Next
                End With


                With .TAILS
                    sw.NextLine()
                    sw.Write(.GDO)
                    sw.Write(.GAO)
                    sw.Write(.GR_GDO)
                    sw.Write(.GR_GAO)

                    sw.NextLine()
                    sw.Write(.ED)
                    sw.Write(.EA)
                    sw.Write(.GR_ED)
                    sw.Write(.GR_EA)

                    sw.NextLine()
                    sw.Write(.TSIG_ND)
                    sw.Write(.TSIG_PD)
                    sw.Write(.GR_TSIG_ND)
                    sw.Write(.GR_TSIG_PD)

                    sw.NextLine()
                    sw.Write(.TSIG_NA)
                    sw.Write(.TSIG_PA)
                    sw.Write(.GR_TSIG_NA)
                    sw.Write(.GR_TSIG_PA)
                End With

                ' NTRAP sits on its own line between the tails and the midgap block.
                sw.NextLine()
                sw.Write(.NTRAP)

                With .MIDGAP
                    sw.NextLine()
                    sw.Write(.MDDS)
                    sw.Write(.MADS)
                    sw.Write(.EDA)
                    sw.Write(.GR_MDDS)
                    sw.Write(.GR_MADS)
                    sw.Write(.GR_EDA)

                    sw.NextLine()
                    sw.Write(.MSIG_ND)
                    sw.Write(.MISG_PD)
                    sw.Write(.GR_MSIG_ND)
                    sw.Write(.GR_MSIG_PD)

                    sw.NextLine()
                    sw.Write(.MSIG_NA)
                    sw.Write(.MISG_PA)
                    sw.Write(.GR_MSIG_NA)
                    sw.Write(.GR_MSIG_PA)
                End With

                ' The HCON and EPDP lines are fields of the region's Section6 itself, not of a
                ' sub-object.
                sw.NextLine()
                sw.Write(.HCON)
                sw.Write(.UCODP)
                sw.Write(.GR_HCON)
                sw.Write(.GR_UCODP)

                sw.NextLine()
                sw.Write(.EPDP)
                sw.Write(.DELTADP)
                sw.Write(.GR_EPDP)
                sw.Write(.GR_DELTADP)

                With .EDOS
                    sw.NextLine()
                    sw.Write(.NC)
                    sw.Write(.NV)
                    sw.Write(.GR_NC)
                    sw.Write(.GR_NV)
                End With

                With .GAP
                    sw.NextLine()
                    sw.Write(.EG)
                    sw.Write(.EGOPT)
                    sw.Write(.GR_EG)
                    sw.Write(.GR_ALPHA)

                    sw.NextLine()
                    sw.Write(.AEGOPT)
                    sw.Write(.DEGOPT)
                End With

                With .AFF
                    sw.NextLine()
                    sw.Write(.EAFF)
                    sw.Write(.GR_EAFF)

                    sw.NextLine()
                    sw.Write(.EPS)
                    sw.Write(.GR_EPS)
                End With

                With .FCM
                    sw.NextLine()
                    sw.Write(.EMOB)
                    sw.Write(.HMOB)
                    sw.Write(.GR_EMOB)
                    sw.Write(.GR_HMOB)
                End With

                With .EMASSES
                    sw.NextLine()
                    sw.Write(.EEFM)
                    sw.Write(.HEFM)
                    sw.Write(.GR_EEFM)
                    sw.Write(.GR_HEFM)
                End With

                With .MTUNN
                    sw.NextLine()
                    sw.Write(.RLOC_MT)
                    sw.Write(.DLOC_MT)
                    sw.Write(.GR_RLOC)
                    sw.Write(.GR_DLOC)
                End With

                ' The last line of a region; the next NextLine starts the next region's W_LAYER
                ' line.
                sw.NextLine()
                sw.Write(.SCA_MAXANG)
                sw.Write(.SCA_MINANG)
            End With
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds section 7 from the text. It also supplies the wavelength values that sections 8 to
    ''' 10 are checked against.
    ''' </summary>
    Private Sub WriteSection7(ByVal sw As SectionWriter)

        With Me.Section7
            ' All existing rows are discarded. Rows are recreated from the text, so values of rows
            ' that are not in the text are lost.
            .Items.Clear()

            Dim intWavelengthIndex As Integer
            For intWavelengthIndex = 1 To Me.m_objMyWavelengths.Count

                Dim objSectionVflux As New Section7.SectionVFLUX

                sw.NextLine()
                ' The wavelength entry itself is passed ByRef, so a writable entry receives the
                ' parsed first field. This makes section 7 the source of the lambda values.
                sw.Write(Me.m_objMyWavelengths(intWavelengthIndex))

                With objSectionVflux
                    ' LAMBDA is copied from the list after the parse above, so row and list agree.
                    .LAMBDA = CDbl(Me.m_objMyWavelengths(intWavelengthIndex))
                    sw.Write(.FLUX_1)
                    sw.Write(.IFLUX)
                    sw.Write(.FILTER)
                    sw.Write(.FLUX_2)
                End With

                .Items.Add(objSectionVflux)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Parses the W line, then one row per wavelength. The first value of each row must equal the
    ''' wavelength already set by section 7.
    ''' </summary>
    Private Sub WriteSection8(ByVal sw As SectionWriter)
        Dim objSection8 As Section8 = Me.Section8

        sw.NextLine()
        sw.Write(objSection8.W_EFOL)
        sw.Write(objSection8.W_IFOL)

        ' Rows are rebuilt from scratch. The count comes from the wavelength list, not from the
        ' old rows.
        objSection8.Items.Clear()

        Dim dblLambda As Double
        Dim intWavelengthIndex As Integer
        For intWavelengthIndex = 1 To Me.m_objMyWavelengths.Count

            Dim objSectionVFOL As New Section8.SectionVFOL

            sw.NextLine()
            ' The first field is parsed into a local only to check it. For example, a list entry
            ' of 0.5 accepts "0.5" or "0.50", while "0.51" throws InvalidDataException, which
            ' Write reports at this line.
            sw.Write(dblLambda)
            If CDbl(Me.m_objMyWavelengths(intWavelengthIndex)) <> dblLambda Then Throw New InvalidDataException

            With objSectionVFOL
                .LAMBDA = CDbl(Me.m_objMyWavelengths(intWavelengthIndex))
                sw.Write(.N_EFOL)
                sw.Write(.K_EFOL)
                sw.Write(.N_IFOL)
                sw.Write(.K_IFOL)
            End With

            objSection8.Items.Add(objSectionVFOL)
        Next
    End Sub

    ''' <summary>
    ''' Same scheme as section 8: a W line, then rows whose first value must match the wavelength
    ''' list.
    ''' </summary>
    Private Sub WriteSection9(ByVal sw As SectionWriter)
        Dim objSection9 As Section9 = Me.Section9

        sw.NextLine()
        sw.Write(objSection9.W_IBOL)
        sw.Write(objSection9.W_EBOL)

        objSection9.Items.Clear()

        Dim dblLambda As Double
        Dim intWavelengthIndex As Integer
        For intWavelengthIndex = 1 To Me.m_objMyWavelengths.Count

            Dim objSectionVbol As New Section9.SectionVBOL

            sw.NextLine()
            ' Any lambda that differs from section 7's value stops the parse here.
            sw.Write(dblLambda)
            If CDbl(Me.m_objMyWavelengths(intWavelengthIndex)) <> dblLambda Then Throw New InvalidDataException

            With objSectionVbol
                .LAMBDA = CDbl(Me.m_objMyWavelengths(intWavelengthIndex))
                sw.Write(.N_IBOL)
                sw.Write(.K_IBOL)
                sw.Write(.N_EBOL)
                sw.Write(.K_EBOL)
            End With

            objSection9.Items.Add(objSectionVbol)
        Next
    End Sub

    ''' <summary>
    ''' Per region, parses one row per wavelength. Each row's lambda is checked against the list,
    ''' and Items is rebuilt with RILAM and ALPHA.
    ''' </summary>
    Private Sub WriteSection10(ByVal sw As SectionWriter)
        Dim intRegionIndex As Integer
        Dim intWavelengthIndex As Integer

        For intRegionIndex = 1 To Me.m_objMyRegions.Count

            Dim objSection10 As Section10 = Me.Section10(intRegionIndex)

            objSection10.Items.Clear()

            Dim dblLambda As Double
            For intWavelengthIndex = 1 To Me.m_objMyWavelengths.Count

                Dim objSectionVop As New Section10.SectionVOP

                sw.NextLine()
                ' The check runs for each region separately, so every region must repeat section
                ' 7's wavelengths in order.
                sw.Write(dblLambda)
                If CDbl(Me.m_objMyWavelengths(intWavelengthIndex)) <> dblLambda Then Throw New InvalidDataException

                With objSectionVop
                    .LAMBDA = CDbl(Me.m_objMyWavelengths(intWavelengthIndex))
                    sw.Write(.RILAM)
                    sw.Write(.ALPHA)
                End With

                objSection10.Items.Add(objSectionVop)
            Next
        Next
    End Sub

    ''' <summary>
    ''' 0 means the last Write succeeded or no Write has run. Otherwise this is the 1-based line of
    ''' the text passed to Write at which parsing failed.
    ''' </summary>
    Public Function ErrorLineNumber() As Long
        Return Me.m_lngErrorLineNumber
    End Function

    ''' <summary>
    ''' Turns edited text back into values. NextLine moves to the next data line, and each Write
    ''' overload consumes the next field of that line and assigns it to its ByRef argument.
    ''' </summary>
    Private Class SectionWriter

        ''' <summary>
        ''' The fields of the current data line, and the index of the next field to consume.
        ''' </summary>
        Private m_astrValues() As String
        Private m_intFieldIndex As Integer
        Private m_objTextFieldParser As TextFieldParser

        Public Sub New(ByVal text As String)
            Dim objBuilder As New StringBuilder
            ' Each input line yields exactly one output line, so parser line numbers still match
            ' the user's text.
            For Each strText As String In text.Split(New String() {System.Environment.NewLine}, StringSplitOptions.None)
                ' Keeps only the part before the first "!", removing the label and its commas.
                objBuilder.AppendLine(strText.Split(New Char() {CChar(MySections.PROPERTY_COMMENT_CHAR)})(0))
            Next
            ' Comma-delimited with trimmed fields. Lines starting with the comment character are
            ' skipped by the parser, and so are blank lines.
            Me.m_objTextFieldParser = New TextFieldParser(New StringReader(objBuilder.ToString))
            With Me.m_objTextFieldParser
                .TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
                .CommentTokens = New String() {MySections.LINE_COMMENT_CHAR}
                .SetDelimiters(New String() {MySections.VALUES_SEPARATOR_CHAR})
                .TrimWhiteSpace = True
            End With
        End Sub

        Private Function ConvertToDouble(ByVal value As String) As Double
            Dim myDoubleConverter As New CustomDoubleConverter
            ' Parses a value whose decimal point has already been converted to the current
            ' culture's separator by CurrentValue.
            Return CDbl(myDoubleConverter.ConvertFrom(value))
        End Function

        Private Function ConvertToInteger(ByVal value As String) As Integer
            ' Integer.Parse rejects decimals, so a field such as "2.0" in an integer position
            ' raises FormatException, and Write turns that into an error at this line.
            Return Integer.Parse(value)
        End Function

        Private Function CurrentValue() As String
            ' Replaces "." with the current culture's decimal separator before conversion. Asking
            ' for more fields than the line holds throws IndexOutOfRangeException.
            Return Me.m_astrValues(Me.m_intFieldIndex).Replace(MySections.DECIMAL_SEPARATOR_CHAR, System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator)
        End Function

        Public Sub Close()
            Me.m_objTextFieldParser.Close()
        End Sub

        ''' <summary>
        ''' Decimal fields are parsed as Double and then converted, so they carry only Double
        ''' precision.
        ''' </summary>
        Public Sub Write(ByRef value As Decimal)
            value = CDec(ConvertToDouble(CurrentValue()))
            Me.m_intFieldIndex += 1
        End Sub

        Public Sub Write(ByRef value As Double)
            value = ConvertToDouble(CurrentValue())
            Me.m_intFieldIndex += 1
        End Sub

        Public Sub Write(ByRef value As Integer)
            value = ConvertToInteger(CurrentValue())
            Me.m_intFieldIndex += 1
        End Sub

        ''' <summary>
        ''' Arguments typed Object are parsed as Integer and stored boxed as Integer.
        ''' </summary>
        Public Sub Write(ByRef value As Object)
            Dim intValue As Integer
            Me.Write(intValue)
            value = intValue
        End Sub

        Public Function LineNumber() As Long
            ' The parser's line number points past the line last read; Write subtracts 1 from it.
            Return Me.m_objTextFieldParser.LineNumber
        End Function

        Public Sub NextLine()
            ' Running out of data lines before all sections are read raises InvalidDataException.
            ' Extra fields on a line are ignored because this call replaces them.
            If Me.m_objTextFieldParser.EndOfData Then Throw New InvalidDataException
            Me.m_astrValues = Me.m_objTextFieldParser.ReadFields
            Me.m_intFieldIndex = 0
        End Sub

    End Class

    ''' <summary>
    ''' Accumulates the rendered text. Despite the name, its Read overloads append lines; with
    ''' comments off, they append only the data lines.
    ''' </summary>
    Private Class SectionReader

        Private m_blnWithComments As Boolean
        Private m_objText As New StringBuilder

        Public Sub New(ByVal withComments As Boolean)
            Me.m_blnWithComments = withComments
        End Sub

        ''' <summary>
        ''' Emits a region marker as a comment line between blank "C" lines, so the parser ignores
        ''' it.
        ''' </summary>
        Public Sub Read(ByVal region As Integer)
            If Me.m_blnWithComments Then
                Dim strRegionText As String = Language.ReadMessages("msgREGION").ToUpper & " " & region.ToString
                Me.Read("", (strRegionText & " @@@@@@@@@@@@@@@@@@@@@@@@@@"), "")
            End If
        End Sub

        ''' <summary>
        ''' The dash lines match the header's length, so a nine-character header gets nine dashes
        ''' above and below. Nothing means no extra line; any other string, even an empty one, adds
        ''' one.
        ''' </summary>
        Public Sub Read(ByVal section As Integer, ByVal comment As String)
            Dim strSection As String = Language.ReadMessages("msgSECTION").ToUpper & " " & section.ToString
            Dim strSectionCode As String = StrDup(strSection.Length, "-")
            If comment Is Nothing Then
                Me.Read(strSectionCode, strSection, strSectionCode)
            Else
                Me.Read(strSectionCode, strSection, strSectionCode, comment)
            End If
        End Sub

        ''' <summary>
        ''' With no values, the comment is emitted as a comment line. Otherwise it becomes the label
        ''' of a single data line.
        ''' </summary>
        Public Sub Read(ByVal comment As String, ByVal ParamArray values() As Object)
            If values.Length = 0 Then
                If Me.m_blnWithComments Then
                    Me.Read(New String() {comment})
                End If
            Else
                Dim astrItems(0 To values.Length - 1) As String
                Dim intItemIndex As Integer

                Dim objValue As Object
                Dim strValue As String

                ' A Nothing value throws here, and Read reports it as a SectionException.
                For Each objValue In values
                    ' Doubles go through CustomDoubleConverter; every other type uses ToString.
                    If objValue.GetType Is GetType(Double) Then
                        Dim myDoubleConverter As New CustomDoubleConverter
                        strValue = myDoubleConverter.ConvertToString(objValue)
                    Else
                        strValue = objValue.ToString
                    End If
                    ' Any current-culture separator is normalised to ".", so the text looks the
                    ' same in every locale.
                    strValue = strValue.Replace(System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator, MySections.DECIMAL_SEPARATOR_CHAR)
                    astrItems(intItemIndex) = strValue
                    intItemIndex += 1
                Next

                strValue = String.Join(MySections.VALUES_SEPARATOR_CHAR, astrItems)
                If Me.m_blnWithComments Then
                    ' With comments on, the line is indented and labelled. For example, values 0.5
                    ' and 3 with label "X, Y" give "   0.5,3 !X, Y"; the indent keeps the line
                    ' from starting with "C".
                    strValue = "   " & strValue & " !" & comment
                End If

                Me.m_objText.AppendLine(strValue)
            End If
        End Sub

        ''' <summary>
        ''' Each string becomes one comment line: "C" followed by two spaces and the text, or a bare
        ''' "C" for an empty string. Nothing is written when comments are off.
        ''' </summary>
        Public Sub Read(ByVal ParamArray comments() As String)

            If Me.m_blnWithComments Then
                Dim comment As String
                For Each comment In comments
                    Me.m_objText.Append(MySections.LINE_COMMENT_CHAR)
                    If (comment.Length > 0) Then
                        Me.m_objText.Append("  " & comment)
                    End If
                    Me.m_objText.AppendLine()
                Next
            End If

        End Sub

        Public ReadOnly Property Text() As String
            Get
                Return Me.m_objText.ToString
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Set only by Write; see Modified for its meaning.
    ''' </summary>
    Private m_blnModified As Boolean
    ''' <summary>
    ''' Holds 0 or the 1-based failing line; Write clears it first and sets it only in its Catch.
    ''' </summary>
    Private m_lngErrorLineNumber As Long
    ''' <summary>
    ''' Ten slots indexed by section number minus one; the per-region slots hold Nothing.
    ''' </summary>
    Private m_SectionList As List(Of BaseDescriptor)
    ''' <summary>
    ''' The last rendered text, or the raw text of a failed Write. Write compares incoming text
    ''' against it, and Read returns it while an error is pending.
    ''' </summary>
    Private m_strCurrentText As String


#End Region

End Class
