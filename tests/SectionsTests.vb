Imports System.ComponentModel

''' <summary>
''' Each test reads its section text through MySections and checks values, round trips, error line
''' numbers and the property texts and conversions the grid uses.
''' </summary>
Public Class SectionsTests

  Public Sub New()
    ' xUnit creates a new instance of the class for each test, so this initialization runs before
    ' every test.
    Language.Initialize()
  End Sub

  ''' <summary>
  ''' The display name, description and category of every property that the grid shows under
  ''' component, groups, levels and Gaussians included, reached through the converters as the grid
  ''' reaches them.
  ''' </summary>
  Private Shared Sub CollectTexts(ByVal properties As PropertyDescriptorCollection, ByVal component As Object, ByVal texts As List(Of String))
    ' Recurses depth-first and joins each entry with "|", so callers can match a display name by
    ' prefix, such as "DSIG/PD|".
    For Each pd As PropertyDescriptor In properties
      texts.Add(pd.DisplayName & "|" & pd.Description & "|" & pd.Category)
      Dim objValue As Object = pd.GetValue(component)
      ' Only converters that expose sub-properties are descended. The current value becomes the
      ' component for the nested collection, as the grid does when a group or level is expanded.
      If pd.Converter.GetPropertiesSupported() Then
        CollectTexts(pd.Converter.GetProperties(objValue), objValue, texts)
      End If
    Next
  End Sub

  <Fact>
  Public Sub NewCaseTextHoldsEverySectionWithItsDefaults()
    Dim objSections As New MySections
    Dim strText As String = objSections.Read()
    ' The trailing newline keeps "C  SECTION 1" from also matching inside "C  SECTION 10".
    For intSection As Integer = 1 To 10
      Assert.Contains("C  SECTION " & intSection.ToString & Environment.NewLine, strText)
    Next
    Assert.Contains("   0 !W-LAYER", strText)
    Assert.Contains("   1 !NTRAP", strText)
    Assert.Contains("   0.98,0,1,0,0 !LAMBDA(1)", strText)
    Assert.Contains("   0,0 !W(EFOL), W(IFOL)", strText)
    Assert.Contains("   0,0 !W(IBOL), W(EBOL)", strText)

    ' The default text parses back as it stands.
    Dim objCopy As New MySections
    ' Writing back the text from Read(False) and reading again must give exactly the default text.
    objCopy.Write(objSections.Read(False))
    Assert.Equal(strText, objCopy.Read())
  End Sub

  <Fact>
  Public Sub CaseTextWithLevelsGaussiansAndWavelengthsComesBackFromRead()
    Dim objSource As New MySections
    objSource.Regions.Resize(2)
    objSource.Wavelengths.AddRange(0.98D, 3, 0.02D)
    With objSource.Section6(2)
      .W_LAYER = 0.00015
      .GRID.NSTEP = 120
      .DL.DLVS = 2
      ' DLVS = 2 gives two levels, and the index is zero-based, so this sets the second level.
      .DL.DLEVELS(1).EDOND = 0.35
      .DL.DLEVELS(1).DSIG_PD = 1.0E-17
      .DG.NUMDG = 1
      .DG.DGAUSSIANS(0).GR_GSIG_PD = 2.5
      .NTRAP = 2
      .SCA_MINANG = 12.5
      .EDOS.GR_NC = 7
    End With
    objSource.Section7.Items(2).IFLUX = 2
    objSource.Section7.Items(2).FLUX_2 = 3.0E+16
    objSource.Section8.W_IFOL = 0.7
    objSource.Section9.Items(1).K_EBOL = 0.04
    Dim strText As String = objSource.Read()
    ' GR(NC) is the third value on the line, after NC and NV.
    Assert.Contains("   0,0,7,0 !NC, NV, GR(NC), GR(NV)", strText)

    Dim objSections As New MySections
    objSections.Write(strText)

    Assert.Equal(2, objSections.Regions.Count)
    Assert.Equal(3, objSections.Wavelengths.Count)
    With objSections.Section6(2)
      Assert.Equal(0.00015, .W_LAYER)
      Assert.Equal(120, .GRID.NSTEP)
      Assert.Equal(2, .DL.DLVS)
      Assert.Equal(0.35, .DL.DLEVELS(1).EDOND)
      Assert.Equal(1.0E-17, .DL.DLEVELS(1).DSIG_PD)
      Assert.Equal(1, .DG.NUMDG)
      Assert.Equal(2.5, .DG.DGAUSSIANS(0).GR_GSIG_PD)
      Assert.Equal(2, .NTRAP)
      Assert.Equal(12.5, .SCA_MINANG)
    End With
    ' Region 1 keeps its default of zero levels, so the changes to region 2 did not spread to it.
    Assert.Equal(0, objSections.Section6(1).DL.DLVS)
    Assert.Equal(2, objSections.Section7.Items(2).IFLUX)
    Assert.Equal(3.0E+16, objSections.Section7.Items(2).FLUX_2)
    Assert.Equal(0.94, objSections.Section7.Items(2).LAMBDA)
    Assert.Equal(0.7, objSections.Section8.W_IFOL)
    Assert.Equal(0.04, objSections.Section9.Items(1).K_EBOL)
    ' Parsing and reading again must reproduce the source text character for character.
    Assert.Equal(strText, objSections.Read())
  End Sub

  <Fact>
  Public Sub Section8LineWithAWavelengthNotInTheListFailsAtThatLine()
    Dim objSections As New MySections
    Dim astrLines As String() = objSections.Read().Split(New String() {Environment.NewLine}, StringSplitOptions.None)
    ' The first such line is section 8's: section 7's lines hold the IFLUX 1.
    Dim intLine As Integer = Array.IndexOf(astrLines, "   0.96,0,0,0,0 !LAMBDA(2)")
    ' 0.95 is not one of the default wavelengths, so parsing this line must fail.
    astrLines(intLine) = "   0.95,0,0,0,0 !LAMBDA(2)"

    Assert.Throws(Of MySections.SectionException)(Sub() objSections.Write(String.Join(Environment.NewLine, astrLines)))
    ' ErrorLineNumber counts from one, while the array index counts from zero.
    Assert.Equal(CLng(intLine + 1), objSections.ErrorLineNumber)
  End Sub

  <Fact>
  Public Sub Section6GridNamesEveryGroupLevelAndGaussianAndStoresChoicesAsNumbers()
    Dim objSections As New MySections
    Dim objSection6 As Section6 = objSections.Section6(1)

    ' Choices are picked by their labels, as the grid does.
    Dim pdDLVS As PropertyDescriptor = TypeDescriptor.GetProperties(objSection6.DL)("DLVS")
    ' The converter turns the label "(2)" into the stored number 2.
    pdDLVS.SetValue(objSection6.DL, pdDLVS.Converter.ConvertFrom("(2)"))
    Assert.Equal(2, objSection6.DL.DLVS)
    Dim objLevel As Section6.SectionDLEVEL = objSection6.DL.DLEVELS(0)
    objLevel.ND = 5
    ' Shrinking to one level keeps the existing first level object rather than creating a new one.
    pdDLVS.SetValue(objSection6.DL, pdDLVS.Converter.ConvertFrom("(1)"))
    Assert.Same(objLevel, Assert.Single(objSection6.DL.DLEVELS))

    Dim pdNTRAP As PropertyDescriptor = TypeDescriptor.GetProperties(objSection6)("NTRAP")
    ' The label "V" is stored as 2 and converts back to "V".
    pdNTRAP.SetValue(objSection6, pdNTRAP.Converter.ConvertFrom("V"))
    Assert.Equal(2, objSection6.NTRAP)
    Assert.Equal("V", pdNTRAP.Converter.ConvertToString(objSection6.NTRAP))
    ' One entry is created in each group so that its per-entry properties appear in the collected
    ' texts.
    objSection6.AL.ALVS = 1
    objSection6.DG.NUMDG = 1
    objSection6.AG.NUMAG = 1

    Dim lstTexts As New List(Of String)
    For Each objSection As BaseDescriptor In New BaseDescriptor() {objSection6, objSections.Section7, objSections.Section8, objSections.Section9}
      ' BrowsableAttribute.Yes restricts the collection to the properties the grid shows.
      CollectTexts(TypeDescriptor.GetProperties(objSection, New Attribute() {BrowsableAttribute.Yes}), objSection, lstTexts)
    Next
    Assert.DoesNotContain(lstTexts, Function(s) s.Contains("Untranslated"))
    Assert.Contains("W-LAYER|Thickness of the region|(1) Layer, grid and discrete levels", lstTexts)
    ' Each name ends with "|" so that it matches the whole display name and not just its start.
    For Each strName As String In {"DSIG/PD|", "ADF|", "GR(GSIG/PD)|", "GR(GSIG/PA)|", "MISG/PA|", "GR(DLOC)|", "FLUX(2)|", "K-IFOL|", "K-EBOL|"}
      Assert.Contains(lstTexts, Function(s) s.StartsWith(strName))
    Next
  End Sub

  <Fact>
  Public Sub RegionCopyHasItsOwnLevelsAndGaussians()
    Dim objRegions As New MyRegions
    With objRegions(1).Section6
      .DL.DLVS = 2
      .DL.DLEVELS(1).SDD = 0.1
      .AG.NUMAG = 1
    End With
    ' Adds a copy of region 1, which is then reached at index 4.
    objRegions.Add(1)

    Dim objCopy As Section6 = objRegions(4).Section6
    Assert.Equal(0.1, objCopy.DL.DLEVELS(1).SDD)
    Assert.Equal(1, objCopy.AG.NUMAG)
    ' The copy holds its own level objects, with equal values but different instances.
    Assert.NotSame(objRegions(1).Section6.DL.DLEVELS(1), objCopy.DL.DLEVELS(1))
  End Sub

End Class
