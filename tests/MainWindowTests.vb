''' <summary>
''' Opens the main window, sets a choice through its section property grid and checks that the title
''' gains the changed mark and the case text gets the new value.
''' </summary>
Public Class MainWindowTests

  Public Sub New()
    Language.Initialize()
  End Sub

  ''' <summary>
  ''' Depth-first search of the grid rows by property name; returns Nothing when no row matches.
  ''' </summary>
  Private Shared Function FindRow(ByVal item As GridItem, ByVal name As String) As GridItem
    If item.PropertyDescriptor IsNot Nothing AndAlso item.PropertyDescriptor.Name = name Then Return item
    For Each child As GridItem In item.GridItems
      Dim objFound As GridItem = FindRow(child, name)
      If objFound IsNot Nothing Then Return objFound
    Next
    Return Nothing
  End Function

  ''' <summary>
  ''' Picks "On" for ILIGHT1 in the section grid as its drop-down list does, through the grid's own
  ''' row, and lets the window go idle.
  ''' </summary>
  <Fact>
  Public Sub AChoicePickedInTheSectionGridReachesTheCaseText()
    Using frm As New frmMain
      frm.Show()
      Dim pgd As PropertyGrid = DirectCast(frm.Controls.Find("pgdSection", True)(0), PropertyGrid)
      Dim objRoot As GridItem = pgd.SelectedGridItem
      While objRoot.Parent IsNot Nothing
        objRoot = objRoot.Parent
      End While
      Dim objRow As GridItem = FindRow(objRoot, "ILIGHT1")
      Dim strOn As String = CStr(New CustomInt32ConverterONOFF().ConvertTo(1, GetType(String)))
      ' SetValue(Object, ByRef String) is looked up on the row's runtime type, since GridItem does
      ' not expose it, and is given the converter's display text for 1.
      objRow.GetType().GetMethod("SetValue", {GetType(Object), GetType(String).MakeByRefType()}).Invoke(objRow, {strOn, Nothing})
      ' Raising Idle lets the window's idle handling run before the checks.
      Application.RaiseIdle(EventArgs.Empty)

      Assert.EndsWith(" *", frm.Text)
      Assert.Contains("1,0 !ILIGHT1", frm.Controls.Find("rtbText", True)(0).Text)
    End Using
  End Sub

End Class
