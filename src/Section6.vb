Option Strict On

Imports System.ComponentModel

''' <summary>
''' Section 6 parameters of one region; MyRegions keeps one per region. The groups expand in the
''' grid and are serializable like the section itself, so BaseDescriptor.Clone copies them whole.
''' </summary>
<Serializable()> _
Public Class Section6
    Inherits BaseDescriptor

#Region "Section 6 Category 1 members"
    ''' <summary>
    ''' Starts at 0.0 by zero-initialization, like every Double field in this file, and that equals
    ''' the declared DefaultValue, so a new section shows W_LAYER at its default until it is set.
    ''' </summary>
    Private _W_LAYER As Double

    ''' <summary>
    ''' The default is written CDbl(0), not 0, because DefaultValueAttribute is compared with
    ''' Object.Equals. A boxed Integer 0 never equals a boxed Double 0.0, so a plain 0 would make
    ''' the grid treat every W_LAYER value as changed. The same holds for each Double property in
    ''' this file.
    ''' </summary>
    <DefaultValue(CDbl(0)), CustomDisplayName("W_LAYER"), CustomDescription("W_LAYER"), _
        CustomCategory("S6C1"), CustomOrder(1), TypeConverter(GetType(CustomDoubleConverter))> _
    Public Property W_LAYER() As Double
        Get
            Return _W_LAYER
        End Get
        Set(ByVal value As Double)
            ' Any Double is stored as given, including negatives, NaN and infinity. The
            ' TypeConverter named on the attribute acts only on edits made in the grid, so code
            ' that assigns W_LAYER directly bypasses it.
            _W_LAYER = value
        End Set
    End Property

    ''' <summary>
    ''' Created together with the section and never replaced, since GRID has no setter. Edits change
    ''' its members in place, so a reference obtained once stays the live GRID for the section's
    ''' whole life.
    ''' </summary>
    Private _GRID As New SectionGRID

    ''' <summary>
    ''' With no setter, nothing can swap in another SectionGRID; only the members inside change.
    ''' Under the S6C1 key the CustomOrder literals run 1 to 4 across W_LAYER, GRID, DL and AL.
    ''' </summary>
    <CustomDisplayName("GRID"), CustomDescription("GRID"), CustomCategory("S6C1"), _
        CustomOrder(2), TypeConverter(GetType(CustomExpandableObjectConverter))> _
    Public ReadOnly Property GRID() As SectionGRID
        Get
            Return _GRID
        End Get
    End Property

    ''' <summary>
    ''' Holds the DLEVELS array, and DLVS is read from that array's length. Because one instance is
    ''' shared, a resize made through any reference to it is seen by every other holder.
    ''' </summary>
    Private _DL As New SectionDL

    <CustomDisplayName("DL"), CustomDescription("DL"), CustomCategory("S6C1"), _
        CustomOrder(3), TypeConverter(GetType(CustomExpandableObjectConverter))> _
    Public ReadOnly Property DL() As SectionDL
        Get
            Return _DL
        End Get
    End Property

    ''' <summary>
    ''' Independent of _DL, with its own array and count, so changing ALVS leaves DLVS and the
    ''' DLEVELS entries untouched even though the two groups have the same shape.
    ''' </summary>
    Private _AL As New SectionAL

    <CustomDisplayName("AL"), CustomDescription("AL"), CustomCategory("S6C1"), _
        CustomOrder(4), TypeConverter(GetType(CustomExpandableObjectConverter))> _
    Public ReadOnly Property AL() As SectionAL
        Get
            Return _AL
        End Get
    End Property

#End Region

#Region "Section 6 Category 2 members"
    ''' <summary>
    ''' A new DG holds an empty array, so NUMDG reads 0 and DGAUSSIANS has no entries until a count
    ''' is set through NUMDG.
    ''' </summary>
    Private _DG As New SectionDG

    <CustomDisplayName("DG"), CustomDescription("DG"), CustomCategory("S6C2"), _
        CustomOrder(1), TypeConverter(GetType(CustomExpandableObjectConverter))> _
    Public ReadOnly Property DG() As SectionDG
        Get
            Return _DG
        End Get
    End Property

    ''' <summary>
    ''' Mirrors _DG for the A side. Its array also starts empty, and the two Gaussian lists grow and
    ''' shrink separately.
    ''' </summary>
    Private _AG As New SectionAG

    <CustomDisplayName("AG"), CustomDescription("AG"), CustomCategory("S6C2"), _
        CustomOrder(2), TypeConverter(GetType(CustomExpandableObjectConverter))> _
    Public ReadOnly Property AG() As SectionAG
        Get
            Return _AG
        End Get
    End Property

#End Region

#Region "Section 6 Category 3 members"
    ''' <summary>
    ''' TAILS has no count or array, only fixed Double members. Unlike DL or DG it never needs
    ''' resizing and is complete as soon as it is created.
    ''' </summary>
    Private _TAILS As New SectionTAILS

    <CustomDisplayName("TAILS"), CustomDescription("TAILS"), CustomCategory("S6C3"), _
        CustomOrder(1), TypeConverter(GetType(CustomExpandableObjectConverter))> _
    Public ReadOnly Property TAILS() As SectionTAILS
        Get
            Return _TAILS
        End Get
    End Property

    ''' <summary>
    ''' The NTRAP choices are numbered from 1, so the field starts at 1.
    ''' </summary>
    Private _NTRAP As Integer = 1

    ''' <summary>
    ''' Typed Object so the setter can take both what the grid produces and values assigned from
    ''' code, putting each through CustomInt32ConverterNTRAP. DefaultValue uses CInt(1) so it equals
    ''' the boxed Integer the getter returns.
    ''' </summary>
    <DefaultValue(CInt(1)), CustomDisplayName("NTRAP"), CustomDescription("NTRAP"), _
        CustomCategory("S6C3"), CustomOrder(2), TypeConverter(GetType(CustomInt32ConverterNTRAP))> _
    Public Property NTRAP() As Object
        Get
            ' Always returns the stored Integer, boxed, never the object that was passed in, so
            ' reading back after a set yields the converted number.
            Return _NTRAP
        End Get
        Set(ByVal value As Object)
            ' Option Strict On forbids assigning an Object to an Integer implicitly, hence the
            ' CInt around the converter's result. If ConvertFrom or CInt throws, the exception
            ' reaches the caller before the assignment, and _NTRAP keeps its earlier value.
            _NTRAP = CInt(New CustomInt32ConverterNTRAP().ConvertFrom(value))
        End Set
    End Property

    ''' <summary>
    ''' Carries CustomOrder 3 after TAILS (1) and NTRAP (2) under the same S6C3 key. The numbers are
    ''' plain literals, so inserting a member into this category means renumbering the others by
    ''' hand.
    ''' </summary>
    Private _MIDGAP As New SectionMIDGAP

    <CustomDisplayName("MIDGAP"), CustomDescription("MIDGAP"), CustomCategory("S6C3"), _
        CustomOrder(3), TypeConverter(GetType(CustomExpandableObjectConverter))> _
    Public ReadOnly Property MIDGAP() As SectionMIDGAP
        Get
            Return _MIDGAP
        End Get
    End Property

#End Region

#Region "Section 6 Category 4 members"
    ''' <summary>
    ''' Category S6C4 holds only scalar Doubles kept directly on Section6 rather than in a group,
    ''' with CustomOrder running 1 to 8 from HCON to GR_DELTADP.
    ''' </summary>
    Private _HCON As Double

    <DefaultValue(CDbl(0)), CustomDisplayName("HCON"), CustomDescription("HCON"), _
        CustomCategory("S6C4"), CustomOrder(1), TypeConverter(GetType(CustomDoubleConverter))> _
    Public Property HCON() As Double
        Get
            Return _HCON
        End Get
        Set(ByVal value As Double)
            ' Plain assignment: changing HCON does not touch GR_HCON or any other member, and the
            ' setter itself raises no notification.
            _HCON = value
        End Set
    End Property

    ''' <summary>
    ''' UCODP is stored on its own; nothing in this class derives it from HCON or writes HCON from
    ''' it.
    ''' </summary>
    Private _UCODP As Double

    <DefaultValue(CDbl(0)), CustomDisplayName("UCODP"), CustomDescription("UCODP"), _
        CustomCategory("S6C4"), CustomOrder(2), TypeConverter(GetType(CustomDoubleConverter))> _
    Public Property UCODP() As Double
        Get
            Return _UCODP
        End Get
        Set(ByVal value As Double)
            _UCODP = value
        End Set
    End Property

    ''' <summary>
    ''' GR_HCON and GR_UCODP follow HCON and UCODP at orders 3 and 4. Each GR_ member has its own
    ''' field and 0.0 start and is never computed from its partner.
    ''' </summary>
    Private _GR_HCON As Double

    <DefaultValue(CDbl(0)), CustomDisplayName("GR_HCON"), CustomDescription("GR_HCON"), _
        CustomCategory("S6C4"), CustomOrder(3), TypeConverter(GetType(CustomDoubleConverter))> _
    Public Property GR_HCON() As Double
        Get
            Return _GR_HCON
        End Get
        Set(ByVal value As Double)
            _GR_HCON = value
        End Set
    End Property

    ''' <summary>
    ''' Set only through this property, so a GR_UCODP left untouched stays 0.0 whatever UCODP holds.
    ''' </summary>
    Private _GR_UCODP As Double

    <DefaultValue(CDbl(0)), CustomDisplayName("GR_UCODP"), CustomDescription("GR_UCODP"), _
        CustomCategory("S6C4"), CustomOrder(4), TypeConverter(GetType(CustomDoubleConverter))> _
    Public Property GR_UCODP() As Double
        Get
            Return _GR_UCODP
        End Get
        Set(ByVal value As Double)
            _GR_UCODP = value
        End Set
    End Property

    ''' <summary>
    ''' EPDP and DELTADP, then their GR_ partners, repeat the pattern of the first four members of
    ''' the category at orders 5 to 8.
    ''' </summary>
    Private _EPDP As Double

    <DefaultValue(CDbl(0)), CustomDisplayName("EPDP"), CustomDescription("EPDP"), _
        CustomCategory("S6C4"), CustomOrder(5), TypeConverter(GetType(CustomDoubleConverter))> _
    Public Property EPDP() As Double
        Get
            Return _EPDP
        End Get
        Set(ByVal value As Double)
            _EPDP = value
        End Set
    End Property

    ''' <summary>
    ''' Accepts any Double, including zero or a negative value; no relation to EPDP is checked when
    ''' it is assigned.
    ''' </summary>
    Private _DELTADP As Double

    <DefaultValue(CDbl(0)), CustomDisplayName("DELTADP"), CustomDescription("DELTADP"), _
        CustomCategory("S6C4"), CustomOrder(6), TypeConverter(GetType(CustomDoubleConverter))> _
    Public Property DELTADP() As Double
        Get
            Return _DELTADP
        End Get
        Set(ByVal value As Double)
            _DELTADP = value
        End Set
    End Property

    Private _GR_EPDP As Double

    <DefaultValue(CDbl(0)), CustomDisplayName("GR_EPDP"), CustomDescription("GR_EPDP"), _
        CustomCategory("S6C4"), CustomOrder(7), TypeConverter(GetType(CustomDoubleConverter))> _
    Public Property GR_EPDP() As Double
        Get
            Return _GR_EPDP
        End Get
        Set(ByVal value As Double)
            _GR_EPDP = value
        End Set
    End Property

    ''' <summary>
    ''' GR_DELTADP closes category S6C4 at CustomOrder 8. All eight members of the category are
    ''' value-type fields, so none of them holds a reference shared with another object.
    ''' </summary>
    Private _GR_DELTADP As Double

    <DefaultValue(CDbl(0)), CustomDisplayName("GR_DELTADP"), CustomDescription("GR_DELTADP"), _
        CustomCategory("S6C4"), CustomOrder(8), TypeConverter(GetType(CustomDoubleConverter))> _
    Public Property GR_DELTADP() As Double
        Get
            Return _GR_DELTADP
        End Get
        Set(ByVal value As Double)
            _GR_DELTADP = value
        End Set
    End Property

#End Region

#Region "Section 6 Category 5 members"
    ''' <summary>
    ''' Category S6C5 consists only of the four groups EDOS, GAP, AFF and FCM. Each is created here
    ''' with every member at 0.0 and is edited in place.
    ''' </summary>
    Private _EDOS As New SectionEDOS

    <CustomDisplayName("EDOS"), CustomDescription("EDOS"), CustomCategory("S6C5"), _
        CustomOrder(1), TypeConverter(GetType(CustomExpandableObjectConverter))> _
    Public ReadOnly Property EDOS() As SectionEDOS
        Get
            Return _EDOS
        End Get
    End Property

    ''' <summary>
    ''' GAP is created with the section like the other groups, so its members can be read at once
    ''' without a null check.
    ''' </summary>
    Private _GAP As New SectionGAP

    <CustomDisplayName("GAP"), CustomDescription("GAP"), CustomCategory("S6C5"), _
        CustomOrder(2), TypeConverter(GetType(CustomExpandableObjectConverter))> _
    Public ReadOnly Property GAP() As SectionGAP
        Get
            Return _GAP
        End Get
    End Property

    ''' <summary>
    ''' AFF takes CustomOrder 3 of S6C5. Its four Doubles are reached only through this read-only
    ''' property.
    ''' </summary>
    Private _AFF As New SectionAFF

    <CustomDisplayName("AFF"), CustomDescription("AFF"), CustomCategory("S6C5"), _
        CustomOrder(3), TypeConverter(GetType(CustomExpandableObjectConverter))> _
    Public ReadOnly Property AFF() As SectionAFF
        Get
            Return _AFF
        End Get
    End Property

    ''' <summary>
    ''' FCM is the last S6C5 group, at CustomOrder 4. Like the others it is read-only, so replacing
    ''' its contents means setting its members one by one.
    ''' </summary>
    Private _FCM As New SectionFCM

    <CustomDisplayName("FCM"), CustomDescription("FCM"), CustomCategory("S6C5"), _
        CustomOrder(4), TypeConverter(GetType(CustomExpandableObjectConverter))> _
    Public ReadOnly Property FCM() As SectionFCM
        Get
            Return _FCM
        End Get
    End Property

#End Region

#Region "Section 6 Category 6 members"
    ''' <summary>
    ''' Category S6C6 has just the two groups EMASSES and MTUNN, both fixed in size with four Double
    ''' members each.
    ''' </summary>
    Private _EMASSES As New SectionEMASSES

    <CustomDisplayName("EMASSES"), CustomDescription("EMASSES"), CustomCategory("S6C6"), _
        CustomOrder(1), TypeConverter(GetType(CustomExpandableObjectConverter))> _
    Public ReadOnly Property EMASSES() As SectionEMASSES
        Get
            Return _EMASSES
        End Get
    End Property

    ''' <summary>
    ''' MTUNN follows EMASSES at CustomOrder 2; the object is created here and lives as long as the
    ''' section.
    ''' </summary>
    Private _MTUNN As New SectionMTUNN

    <CustomDisplayName("MTUNN"), CustomDescription("MTUNN"), CustomCategory("S6C6"), _
        CustomOrder(2), TypeConverter(GetType(CustomExpandableObjectConverter))> _
    Public ReadOnly Property MTUNN() As SectionMTUNN
        Get
            Return _MTUNN
        End Get
    End Property

#End Region

#Region "Section 6 Category 7 members"
    ''' <summary>
    ''' The last category, S6C7, keeps two scalar angles directly on Section6. They are stored
    ''' independently, and the setters accept any pair of values with no ordering between them
    ''' enforced here.
    ''' </summary>
    Private _SCA_MAXANG As Double

    <DefaultValue(CDbl(0)), CustomDisplayName("SCA_MAXANG"), CustomDescription("SCA_MAXANG"), _
        CustomCategory("S6C7"), CustomOrder(1), TypeConverter(GetType(CustomDoubleConverter))> _
    Public Property SCA_MAXANG() As Double
        Get
            Return _SCA_MAXANG
        End Get
        Set(ByVal value As Double)
            _SCA_MAXANG = value
        End Set
    End Property

    Private _SCA_MINANG As Double

    <DefaultValue(CDbl(0)), CustomDisplayName("SCA_MINANG"), CustomDescription("SCA_MINANG"), _
        CustomCategory("S6C7"), CustomOrder(2), TypeConverter(GetType(CustomDoubleConverter))> _
    Public Property SCA_MINANG() As Double
        Get
            Return _SCA_MINANG
        End Get
        Set(ByVal value As Double)
            ' Assigning SCA_MINANG leaves SCA_MAXANG as it was; the two fields never read each
            ' other.
            _SCA_MINANG = value
        End Set
    End Property

#End Region

#Region "Private Functions"
    ''' <summary>
    ''' Array.Resize keeps the first entries; the new slots get new objects, because the loops in
    ''' MySections read and write the members of every entry up to the count.
    ''' </summary>
    Private Shared Sub Resize(Of T As New)(ByRef items() As T, ByVal count As Integer)
        ' Length is read before Array.Resize because that call replaces items with a new array.
        ' items must not be Nothing; that holds for every caller here, since each array field
        ' starts as an empty array.
        Dim intOldCount As Integer = items.Length
        ' Array.Resize copies the first min(old, count) entries into a new array and assigns it
        ' through ByRef, so the caller's field itself now points at the new array. A negative
        ' count throws ArgumentOutOfRangeException and leaves the field unchanged.
        Array.Resize(Of T)(items, count)
        ' Runs only when growing. From 2 to 5 it fills indexes 2, 3 and 4. From 5 to 2 the start
        ' exceeds the end, so nothing runs and the last three entries are simply dropped. An equal
        ' count keeps every entry.
        For i As Integer = intOldCount To count - 1
            ' The As New constraint is what allows New T here, so every item type passed in must
            ' keep a public parameterless constructor.
            items(i) = New T
        Next
    End Sub
#End Region

#Region "Groups"
    ''' <summary>
    ''' Each group class carries &lt;Serializable()&gt; itself because serializing a Section6
    ''' follows every field into these objects and fails on any unmarked type. A new group or item
    ''' type added to a field needs the attribute too.
    ''' </summary>
    <Serializable()> _
    <TypeConverter(GetType(CustomExpandableObjectConverter))> _
    Public Class SectionGRID
        Inherits BaseDescriptor

        Private _NSTEP As Integer

        ''' <summary>
        ''' NSTEP and IPEAK are plain Integers using the standard Int32Converter with an Integer
        ''' default. Text that does not parse as a whole number is rejected before the setter runs,
        ''' and the field keeps its old value.
        ''' </summary>
        <DefaultValue(CInt(0)), CustomDisplayName("NSTEP"), CustomDescription("NSTEP"), _
            CustomCategory("S6C1"), CustomOrder(1), TypeConverter(GetType(Int32Converter))> _
        Public Property NSTEP() As Integer
            Get
                Return _NSTEP
            End Get
            Set(ByVal value As Integer)
                _NSTEP = value
            End Set
        End Property

        ''' <summary>
        ''' IPEAK takes any Integer, including zero and negatives; nothing ties it to NSTEP.
        ''' </summary>
        Private _IPEAK As Integer

        <DefaultValue(CInt(0)), CustomDisplayName("IPEAK"), CustomDescription("IPEAK"), _
            CustomCategory("S6C1"), CustomOrder(2), TypeConverter(GetType(Int32Converter))> _
        Public Property IPEAK() As Integer
            Get
                Return _IPEAK
            End Get
            Set(ByVal value As Integer)
                _IPEAK = value
            End Set
        End Property

        ''' <summary>
        ''' STFACT is the only Double in GRID. It uses CustomDoubleConverter like the Section6
        ''' scalars, while the two Integers beside it use Int32Converter.
        ''' </summary>
        Private _STFACT As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("STFACT"), CustomDescription("STFACT"), _
            CustomCategory("S6C1"), CustomOrder(3), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property STFACT() As Double
            Get
                Return _STFACT
            End Get
            Set(ByVal value As Double)
                _STFACT = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' The converter is set on the class as well as on the property, so TypeDescriptor finds it
    ''' from the SectionDL type even where no property attribute applies.
    ''' </summary>
    <Serializable()> _
    <TypeConverter(GetType(CustomExpandableObjectConverter))> _
    Public Class SectionDL
        Inherits BaseDescriptor

        ''' <summary>
        ''' The array length is the count, with no separate field, as in Section2. Resizing keeps
        ''' the first entries and fills new slots with new objects.
        ''' </summary>
        Private _DLEVELS() As SectionDLEVEL = New SectionDLEVEL(-1) {}

        ''' <summary>
        ''' RefreshProperties.All makes the grid re-read every property after DLVS changes; that is
        ''' how DLEVELS shows its new length. DefaultValue(CInt(0)) matches the boxed Integer length
        ''' of the empty starting array.
        ''' </summary>
        <DefaultValue(CInt(0)), CustomDisplayName("DLVS"), CustomDescription("DLVS"), _
            CustomCategory("S6C1"), CustomOrder(1), RefreshProperties(RefreshProperties.All), _
            TypeConverter(GetType(CustomInt32ConverterLEVELS))> _
        Public Property DLVS() As Object
            Get
                ' The count is never stored: DLVS always reports the current array length, so it
                ' cannot drift away from DLEVELS.
                Return _DLEVELS.Length
            End Get
            Set(ByVal value As Object)
                ' For example, entering 3 when the array holds 1 entry keeps that entry and
                ' appends two new SectionDLEVEL objects, and entering 0 empties the array. A value
                ' the converter rejects throws before Resize is called, so the array is left as it
                ' was.
                Section6.Resize(_DLEVELS, CInt(New CustomInt32ConverterLEVELS().ConvertFrom(value)))
            End Set
        End Property

        ''' <summary>
        ''' Written in the text in place of the levels when DLVS is 0.
        ''' </summary>
        Private _ND As Double

        ''' <summary>
        ''' Stored apart from the ND inside each SectionDLEVEL; changing this one does not change
        ''' any entry's ND, or the reverse.
        ''' </summary>
        <DefaultValue(CDbl(0)), CustomDisplayName("ND"), CustomDescription("ND"), _
            CustomCategory("S6C1"), CustomOrder(2), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property ND() As Double
            Get
                Return _ND
            End Get
            Set(ByVal value As Double)
                _ND = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the live array, not a copy. Element edits go straight into the section, but a
        ''' reference kept across a DLVS change still points at the old array, which the section no
        ''' longer uses.
        ''' </summary>
        <CustomDisplayName("DLEVELS"), CustomDescription("DLEVELS"), CustomCategory("S6C1"), _
            CustomOrder(3), TypeConverter(GetType(CustomArrayConverter))> _
        Public ReadOnly Property DLEVELS() As SectionDLEVEL()
            Get
                Return _DLEVELS
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Has no explicit constructor, so the implicit public parameterless one satisfies Resize's As
    ''' New constraint. The class-level TypeConverter is what applies to each array element, since
    ''' elements have no property of their own to carry the attribute.
    ''' </summary>
    <Serializable()> _
    <TypeConverter(GetType(CustomExpandableObjectConverter))> _
    Public Class SectionDLEVEL
        Inherits BaseDescriptor

        ''' <summary>
        ''' A level appended by Resize starts with all seven Doubles at 0.0, matching each
        ''' DefaultValue below, so new entries appear at their defaults.
        ''' </summary>
        Private _ND As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("ND"), CustomDescription("ND"), _
            CustomCategory("S6C1"), CustomOrder(1), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property ND() As Double
            Get
                Return _ND
            End Get
            Set(ByVal value As Double)
                _ND = value
            End Set
        End Property

        ''' <summary>
        ''' EDOND is held by each level separately; two levels never share a value.
        ''' </summary>
        Private _EDOND As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("EDOND"), CustomDescription("EDOND"), _
            CustomCategory("S6C1"), CustomOrder(2), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property EDOND() As Double
            Get
                Return _EDOND
            End Get
            Set(ByVal value As Double)
                _EDOND = value
            End Set
        End Property

        Private _SDD As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("SDD"), CustomDescription("SDD"), _
            CustomCategory("S6C1"), CustomOrder(3), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property SDD() As Double
            Get
                Return _SDD
            End Get
            Set(ByVal value As Double)
                _SDD = value
            End Set
        End Property

        ''' <summary>
        ''' GR_ND is stored apart from ND in the same level, and nothing here copies one into the
        ''' other when either changes.
        ''' </summary>
        Private _GR_ND As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_ND"), CustomDescription("GR_ND"), _
            CustomCategory("S6C1"), CustomOrder(4), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_ND() As Double
            Get
                Return _GR_ND
            End Get
            Set(ByVal value As Double)
                _GR_ND = value
            End Set
        End Property

        Private _DDF As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("DDF"), CustomDescription("DDF"), _
            CustomCategory("S6C1"), CustomOrder(5), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property DDF() As Double
            Get
                Return _DDF
            End Get
            Set(ByVal value As Double)
                _DDF = value
            End Set
        End Property

        ''' <summary>
        ''' DSIG_ND and DSIG_PD end the level at orders 6 and 7. Like the rest of the level, they
        ''' accept any Double without a range check.
        ''' </summary>
        Private _DSIG_ND As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("DSIG_ND"), CustomDescription("DSIG_ND"), _
            CustomCategory("S6C1"), CustomOrder(6), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property DSIG_ND() As Double
            Get
                Return _DSIG_ND
            End Get
            Set(ByVal value As Double)
                _DSIG_ND = value
            End Set
        End Property

        Private _DSIG_PD As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("DSIG_PD"), CustomDescription("DSIG_PD"), _
            CustomCategory("S6C1"), CustomOrder(7), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property DSIG_PD() As Double
            Get
                Return _DSIG_PD
            End Get
            Set(ByVal value As Double)
                _DSIG_PD = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Mirrors SectionDL member for member with A names: ALVS, NA and ALEVELS take the same
    ''' CustomOrder positions under S6C1.
    ''' </summary>
    <Serializable()> _
    <TypeConverter(GetType(CustomExpandableObjectConverter))> _
    Public Class SectionAL
        Inherits BaseDescriptor

        ''' <summary>
        ''' The array length is the count, with no separate field, as in Section2. Resizing keeps
        ''' the first entries and fills new slots with new objects.
        ''' </summary>
        Private _ALEVELS() As SectionALEVEL = New SectionALEVEL(-1) {}

        ''' <summary>
        ''' Shares CustomInt32ConverterLEVELS with DLVS, so both level counts go through the same
        ''' conversion. RefreshProperties.All again refreshes ALEVELS after a count change.
        ''' </summary>
        <DefaultValue(CInt(0)), CustomDisplayName("ALVS"), CustomDescription("ALVS"), _
            CustomCategory("S6C1"), CustomOrder(1), RefreshProperties(RefreshProperties.All), _
            TypeConverter(GetType(CustomInt32ConverterLEVELS))> _
        Public Property ALVS() As Object
            Get
                ' Derived from the array, so ALVS and ALEVELS.Length agree at every moment.
                Return _ALEVELS.Length
            End Get
            Set(ByVal value As Object)
                ' For example, setting 4 when there are already 4 entries keeps them all: the
                ' lengths match and the fill loop starts at 4 and ends at 3. Dropping to 1
                ' discards entries 1 to 3 with their values.
                Section6.Resize(_ALEVELS, CInt(New CustomInt32ConverterLEVELS().ConvertFrom(value)))
            End Set
        End Property

        ''' <summary>
        ''' Written in the text in place of the levels when ALVS is 0.
        ''' </summary>
        Private _NA As Double

        ''' <summary>
        ''' This NA is distinct from the NA on each SectionALEVEL entry, and the class does not copy
        ''' between them.
        ''' </summary>
        <DefaultValue(CDbl(0)), CustomDisplayName("NA"), CustomDescription("NA"), _
            CustomCategory("S6C1"), CustomOrder(2), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property NA() As Double
            Get
                Return _NA
            End Get
            Set(ByVal value As Double)
                _NA = value
            End Set
        End Property

        ''' <summary>
        ''' Follows the same live-array rule as DLEVELS: element edits land in the section, but a
        ''' reference held across an ALVS change is left pointing at the discarded array.
        ''' </summary>
        <CustomDisplayName("ALEVELS"), CustomDescription("ALEVELS"), CustomCategory("S6C1"), _
            CustomOrder(3), TypeConverter(GetType(CustomArrayConverter))> _
        Public ReadOnly Property ALEVELS() As SectionALEVEL()
            Get
                Return _ALEVELS
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Needs its implicit public parameterless constructor for Resize's As New constraint. Adding
    ''' only constructors with parameters would stop Section6.Resize(_ALEVELS, ...) from compiling.
    ''' </summary>
    <Serializable()> _
    <TypeConverter(GetType(CustomExpandableObjectConverter))> _
    Public Class SectionALEVEL
        Inherits BaseDescriptor

        ''' <summary>
        ''' Seven Doubles mirror those of SectionDLEVEL with A names, each at 0.0 on a freshly
        ''' appended level.
        ''' </summary>
        Private _NA As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("NA"), CustomDescription("NA"), _
            CustomCategory("S6C1"), CustomOrder(1), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property NA() As Double
            Get
                Return _NA
            End Get
            Set(ByVal value As Double)
                _NA = value
            End Set
        End Property

        ''' <summary>
        ''' EACPD belongs to one level only; resizing ALEVELS keeps it for surviving entries and
        ''' starts it at 0.0 for new ones.
        ''' </summary>
        Private _EACPD As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("EACPD"), CustomDescription("EACPD"), _
            CustomCategory("S6C1"), CustomOrder(2), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property EACPD() As Double
            Get
                Return _EACPD
            End Get
            Set(ByVal value As Double)
                _EACPD = value
            End Set
        End Property

        Private _SDA As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("SDA"), CustomDescription("SDA"), _
            CustomCategory("S6C1"), CustomOrder(3), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property SDA() As Double
            Get
                Return _SDA
            End Get
            Set(ByVal value As Double)
                _SDA = value
            End Set
        End Property

        ''' <summary>
        ''' GR_NA is kept apart from NA in the same level; neither setter touches the other.
        ''' </summary>
        Private _GR_NA As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_NA"), CustomDescription("GR_NA"), _
            CustomCategory("S6C1"), CustomOrder(4), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_NA() As Double
            Get
                Return _GR_NA
            End Get
            Set(ByVal value As Double)
                _GR_NA = value
            End Set
        End Property

        ''' <summary>
        ''' ADF at order 5 is stored unchecked, like every member of the level.
        ''' </summary>
        Private _ADF As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("ADF"), CustomDescription("ADF"), _
            CustomCategory("S6C1"), CustomOrder(5), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property ADF() As Double
            Get
                Return _ADF
            End Get
            Set(ByVal value As Double)
                _ADF = value
            End Set
        End Property

        ''' <summary>
        ''' DSIG_NA and DSIG_PA close the level at CustomOrder 6 and 7.
        ''' </summary>
        Private _DSIG_NA As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("DSIG_NA"), CustomDescription("DSIG_NA"), _
            CustomCategory("S6C1"), CustomOrder(6), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property DSIG_NA() As Double
            Get
                Return _DSIG_NA
            End Get
            Set(ByVal value As Double)
                _DSIG_NA = value
            End Set
        End Property

        Private _DSIG_PA As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("DSIG_PA"), CustomDescription("DSIG_PA"), _
            CustomCategory("S6C1"), CustomOrder(7), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property DSIG_PA() As Double
            Get
                Return _DSIG_PA
            End Get
            Set(ByVal value As Double)
                _DSIG_PA = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Unlike DL and AL, the Gaussian groups have no scalar beside the array, only the NUMDG count
    ''' read from the array length and the DGAUSSIANS entries themselves.
    ''' </summary>
    <Serializable()> _
    <TypeConverter(GetType(CustomExpandableObjectConverter))> _
    Public Class SectionDG
        Inherits BaseDescriptor

        ''' <summary>
        ''' The array length is the count, with no separate field, as in Section2. Resizing keeps
        ''' the first entries and fills new slots with new objects.
        ''' </summary>
        Private _DGAUSSIANS() As SectionDGAUSSIAN = New SectionDGAUSSIAN(-1) {}

        ''' <summary>
        ''' Uses CustomInt32ConverterGAUSSIANS rather than the LEVELS converter, so Gaussian counts
        ''' are converted separately from level counts. DefaultValue(CInt(0)) matches the empty
        ''' array's boxed length.
        ''' </summary>
        <DefaultValue(CInt(0)), CustomDisplayName("NUMDG"), CustomDescription("NUMDG"), _
            CustomCategory("S6C2"), CustomOrder(1), RefreshProperties(RefreshProperties.All), _
            TypeConverter(GetType(CustomInt32ConverterGAUSSIANS))> _
        Public Property NUMDG() As Object
            Get
                ' Returns the length as a boxed Integer, which is what the Integer default is
                ' compared with.
                Return _DGAUSSIANS.Length
            End Get
            Set(ByVal value As Object)
                ' For example, NUMDG 2 then 1 drops the second Gaussian. Setting 2 again appends a
                ' fresh entry with every member at 0.0, not the one that was dropped.
                Section6.Resize(_DGAUSSIANS, CInt(New CustomInt32ConverterGAUSSIANS().ConvertFrom(value)))
            End Set
        End Property

        ''' <summary>
        ''' Exposes the same array the count measures; replacing an element through this reference
        ''' is kept, but changing NUMDG afterwards leaves the reference on the old array.
        ''' </summary>
        <CustomDisplayName("DGAUSSIANS"), CustomDescription("DGAUSSIANS"), CustomCategory("S6C2"), _
            CustomOrder(2), TypeConverter(GetType(CustomArrayConverter))> _
        Public ReadOnly Property DGAUSSIANS() As SectionDGAUSSIAN()
            Get
                Return _DGAUSSIANS
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Each Gaussian entry is its own object, so two entries never share values. The class-level
    ''' converter is the one used for each array element.
    ''' </summary>
    <Serializable()> _
    <TypeConverter(GetType(CustomExpandableObjectConverter))> _
    Public Class SectionDGAUSSIAN
        Inherits BaseDescriptor

        ''' <summary>
        ''' Ten independent Doubles follow, all 0.0 on an entry created by Resize. The GR_ members
        ''' have their own fields and are not derived from NDG, PEDG or SDDG.
        ''' </summary>
        Private _NDG As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("NDG"), CustomDescription("NDG"), _
            CustomCategory("S6C2"), CustomOrder(1), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property NDG() As Double
            Get
                Return _NDG
            End Get
            Set(ByVal value As Double)
                _NDG = value
            End Set
        End Property

        ''' <summary>
        ''' PEDG is stored exactly as given; no member of the entry is recalculated when it changes.
        ''' </summary>
        Private _PEDG As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("PEDG"), CustomDescription("PEDG"), _
            CustomCategory("S6C2"), CustomOrder(2), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property PEDG() As Double
            Get
                Return _PEDG
            End Get
            Set(ByVal value As Double)
                _PEDG = value
            End Set
        End Property

        Private _SDDG As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("SDDG"), CustomDescription("SDDG"), _
            CustomCategory("S6C2"), CustomOrder(3), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property SDDG() As Double
            Get
                Return _SDDG
            End Get
            Set(ByVal value As Double)
                _SDDG = value
            End Set
        End Property

        ''' <summary>
        ''' GR_NDG, GR_PEDG and GR_SDDG at orders 4 to 6 pair with the first three members but are
        ''' set only through their own properties.
        ''' </summary>
        Private _GR_NDG As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_NDG"), CustomDescription("GR_NDG"), _
            CustomCategory("S6C2"), CustomOrder(4), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_NDG() As Double
            Get
                Return _GR_NDG
            End Get
            Set(ByVal value As Double)
                _GR_NDG = value
            End Set
        End Property

        Private _GR_PEDG As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_PEDG"), CustomDescription("GR_PEDG"), _
            CustomCategory("S6C2"), CustomOrder(5), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_PEDG() As Double
            Get
                Return _GR_PEDG
            End Get
            Set(ByVal value As Double)
                _GR_PEDG = value
            End Set
        End Property

        Private _GR_SDDG As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_SDDG"), CustomDescription("GR_SDDG"), _
            CustomCategory("S6C2"), CustomOrder(6), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_SDDG() As Double
            Get
                Return _GR_SDDG
            End Get
            Set(ByVal value As Double)
                _GR_SDDG = value
            End Set
        End Property

        ''' <summary>
        ''' GSIG_ND and GSIG_PD, then GR_GSIG_ND and GR_GSIG_PD, finish the entry at orders 7 to 10,
        ''' and each setter stores its value with no check.
        ''' </summary>
        Private _GSIG_ND As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GSIG_ND"), CustomDescription("GSIG_ND"), _
            CustomCategory("S6C2"), CustomOrder(7), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GSIG_ND() As Double
            Get
                Return _GSIG_ND
            End Get
            Set(ByVal value As Double)
                _GSIG_ND = value
            End Set
        End Property

        Private _GSIG_PD As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GSIG_PD"), CustomDescription("GSIG_PD"), _
            CustomCategory("S6C2"), CustomOrder(8), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GSIG_PD() As Double
            Get
                Return _GSIG_PD
            End Get
            Set(ByVal value As Double)
                _GSIG_PD = value
            End Set
        End Property

        Private _GR_GSIG_ND As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_GSIG_ND"), CustomDescription("GR_GSIG_ND"), _
            CustomCategory("S6C2"), CustomOrder(9), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_GSIG_ND() As Double
            Get
                Return _GR_GSIG_ND
            End Get
            Set(ByVal value As Double)
                _GR_GSIG_ND = value
            End Set
        End Property

        Private _GR_GSIG_PD As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_GSIG_PD"), CustomDescription("GR_GSIG_PD"), _
            CustomCategory("S6C2"), CustomOrder(10), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_GSIG_PD() As Double
            Get
                Return _GR_GSIG_PD
            End Get
            Set(ByVal value As Double)
                _GR_GSIG_PD = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Mirrors SectionDG for the A side: only the NUMAG count and the AGAUSSIANS array, with no
    ''' scalar beside them.
    ''' </summary>
    <Serializable()> _
    <TypeConverter(GetType(CustomExpandableObjectConverter))> _
    Public Class SectionAG
        Inherits BaseDescriptor

        ''' <summary>
        ''' The array length is the count, with no separate field, as in Section2. Resizing keeps
        ''' the first entries and fills new slots with new objects.
        ''' </summary>
        Private _AGAUSSIANS() As SectionAGAUSSIAN = New SectionAGAUSSIAN(-1) {}

        ''' <summary>
        ''' Shares the Gaussian converter with NUMDG. RefreshProperties.All makes the grid re-read
        ''' AGAUSSIANS once the count changes.
        ''' </summary>
        <DefaultValue(CInt(0)), CustomDisplayName("NUMAG"), CustomDescription("NUMAG"), _
            CustomCategory("S6C2"), CustomOrder(1), RefreshProperties(RefreshProperties.All), _
            TypeConverter(GetType(CustomInt32ConverterGAUSSIANS))> _
        Public Property NUMAG() As Object
            Get
                ' Read from the array, so NUMAG and AGAUSSIANS.Length agree at every moment.
                Return _AGAUSSIANS.Length
            End Get
            Set(ByVal value As Object)
                ' For example, NUMAG from 0 to 2 fills indexes 0 and 1 with new SectionAGAUSSIAN
                ' objects. A negative result from the converter makes Array.Resize throw, and the
                ' array stays as it was.
                Section6.Resize(_AGAUSSIANS, CInt(New CustomInt32ConverterGAUSSIANS().ConvertFrom(value)))
            End Set
        End Property

        ''' <summary>
        ''' Returns the live array. Only NUMAG changes its length, since the property has no setter
        ''' and the array size is fixed once allocated.
        ''' </summary>
        <CustomDisplayName("AGAUSSIANS"), CustomDescription("AGAUSSIANS"), CustomCategory("S6C2"), _
            CustomOrder(2), TypeConverter(GetType(CustomArrayConverter))> _
        Public ReadOnly Property AGAUSSIANS() As SectionAGAUSSIAN()
            Get
                Return _AGAUSSIANS
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Must keep a public parameterless constructor for Resize. The class-level converter serves
    ''' each AGAUSSIANS element.
    ''' </summary>
    <Serializable()> _
    <TypeConverter(GetType(CustomExpandableObjectConverter))> _
    Public Class SectionAGAUSSIAN
        Inherits BaseDescriptor

        ''' <summary>
        ''' Ten Doubles in the same layout as SectionDGAUSSIAN with A names, all starting at 0.0 on
        ''' a new entry.
        ''' </summary>
        Private _NAG As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("NAG"), CustomDescription("NAG"), _
            CustomCategory("S6C2"), CustomOrder(1), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property NAG() As Double
            Get
                Return _NAG
            End Get
            Set(ByVal value As Double)
                _NAG = value
            End Set
        End Property

        Private _PEAG As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("PEAG"), CustomDescription("PEAG"), _
            CustomCategory("S6C2"), CustomOrder(2), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property PEAG() As Double
            Get
                Return _PEAG
            End Get
            Set(ByVal value As Double)
                _PEAG = value
            End Set
        End Property

        Private _SDAG As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("SDAG"), CustomDescription("SDAG"), _
            CustomCategory("S6C2"), CustomOrder(3), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property SDAG() As Double
            Get
                Return _SDAG
            End Get
            Set(ByVal value As Double)
                _SDAG = value
            End Set
        End Property

        ''' <summary>
        ''' GR_NAG, GR_PEAG and GR_SDAG pair with the first three members by order only; nothing
        ''' links their values.
        ''' </summary>
        Private _GR_NAG As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_NAG"), CustomDescription("GR_NAG"), _
            CustomCategory("S6C2"), CustomOrder(4), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_NAG() As Double
            Get
                Return _GR_NAG
            End Get
            Set(ByVal value As Double)
                _GR_NAG = value
            End Set
        End Property

        Private _GR_PEAG As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_PEAG"), CustomDescription("GR_PEAG"), _
            CustomCategory("S6C2"), CustomOrder(5), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_PEAG() As Double
            Get
                Return _GR_PEAG
            End Get
            Set(ByVal value As Double)
                _GR_PEAG = value
            End Set
        End Property

        Private _GR_SDAG As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_SDAG"), CustomDescription("GR_SDAG"), _
            CustomCategory("S6C2"), CustomOrder(6), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_SDAG() As Double
            Get
                Return _GR_SDAG
            End Get
            Set(ByVal value As Double)
                _GR_SDAG = value
            End Set
        End Property

        ''' <summary>
        ''' GSIG_NA and GSIG_PA, then their GR_ partners, close the entry at orders 7 to 10.
        ''' </summary>
        Private _GSIG_NA As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GSIG_NA"), CustomDescription("GSIG_NA"), _
            CustomCategory("S6C2"), CustomOrder(7), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GSIG_NA() As Double
            Get
                Return _GSIG_NA
            End Get
            Set(ByVal value As Double)
                _GSIG_NA = value
            End Set
        End Property

        Private _GSIG_PA As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GSIG_PA"), CustomDescription("GSIG_PA"), _
            CustomCategory("S6C2"), CustomOrder(8), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GSIG_PA() As Double
            Get
                Return _GSIG_PA
            End Get
            Set(ByVal value As Double)
                _GSIG_PA = value
            End Set
        End Property

        Private _GR_GSIG_NA As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_GSIG_NA"), CustomDescription("GR_GSIG_NA"), _
            CustomCategory("S6C2"), CustomOrder(9), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_GSIG_NA() As Double
            Get
                Return _GR_GSIG_NA
            End Get
            Set(ByVal value As Double)
                _GR_GSIG_NA = value
            End Set
        End Property

        Private _GR_GSIG_PA As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_GSIG_PA"), CustomDescription("GR_GSIG_PA"), _
            CustomCategory("S6C2"), CustomOrder(10), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_GSIG_PA() As Double
            Get
                Return _GR_GSIG_PA
            End Get
            Set(ByVal value As Double)
                _GR_GSIG_PA = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Sixteen Doubles in one fixed group under S6C3, with CustomOrder running 1 to 16. There is no
    ''' array or count, so every member exists from construction.
    ''' </summary>
    <Serializable()> _
    <TypeConverter(GetType(CustomExpandableObjectConverter))> _
    Public Class SectionTAILS
        Inherits BaseDescriptor

        ''' <summary>
        ''' GDO and GAO start the group. Like every member here, they default to 0.0 and take any
        ''' Double.
        ''' </summary>
        Private _GDO As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GDO"), CustomDescription("GDO"), _
            CustomCategory("S6C3"), CustomOrder(1), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GDO() As Double
            Get
                Return _GDO
            End Get
            Set(ByVal value As Double)
                _GDO = value
            End Set
        End Property

        Private _GAO As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GAO"), CustomDescription("GAO"), _
            CustomCategory("S6C3"), CustomOrder(2), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GAO() As Double
            Get
                Return _GAO
            End Get
            Set(ByVal value As Double)
                _GAO = value
            End Set
        End Property

        ''' <summary>
        ''' GR_GDO and GR_GAO at orders 3 and 4 are separate fields, never computed from GDO or GAO.
        ''' </summary>
        Private _GR_GDO As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_GDO"), CustomDescription("GR_GDO"), _
            CustomCategory("S6C3"), CustomOrder(3), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_GDO() As Double
            Get
                Return _GR_GDO
            End Get
            Set(ByVal value As Double)
                _GR_GDO = value
            End Set
        End Property

        Private _GR_GAO As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_GAO"), CustomDescription("GR_GAO"), _
            CustomCategory("S6C3"), CustomOrder(4), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_GAO() As Double
            Get
                Return _GR_GAO
            End Get
            Set(ByVal value As Double)
                _GR_GAO = value
            End Set
        End Property

        ''' <summary>
        ''' ED and EA at orders 5 and 6, followed by their GR_ partners, are stored independently of
        ''' the GDO and GAO values before them.
        ''' </summary>
        Private _ED As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("ED"), CustomDescription("ED"), _
            CustomCategory("S6C3"), CustomOrder(5), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property ED() As Double
            Get
                Return _ED
            End Get
            Set(ByVal value As Double)
                _ED = value
            End Set
        End Property

        Private _EA As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("EA"), CustomDescription("EA"), _
            CustomCategory("S6C3"), CustomOrder(6), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property EA() As Double
            Get
                Return _EA
            End Get
            Set(ByVal value As Double)
                _EA = value
            End Set
        End Property

        Private _GR_ED As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_ED"), CustomDescription("GR_ED"), _
            CustomCategory("S6C3"), CustomOrder(7), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_ED() As Double
            Get
                Return _GR_ED
            End Get
            Set(ByVal value As Double)
                _GR_ED = value
            End Set
        End Property

        Private _GR_EA As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_EA"), CustomDescription("GR_EA"), _
            CustomCategory("S6C3"), CustomOrder(8), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_EA() As Double
            Get
                Return _GR_EA
            End Get
            Set(ByVal value As Double)
                _GR_EA = value
            End Set
        End Property

        ''' <summary>
        ''' The TSIG_ members come in two blocks of four: the ND and PD block at orders 9 to 12,
        ''' then the NA and PA block at 13 to 16.
        ''' </summary>
        Private _TSIG_ND As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("TSIG_ND"), CustomDescription("TSIG_ND"), _
            CustomCategory("S6C3"), CustomOrder(9), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property TSIG_ND() As Double
            Get
                Return _TSIG_ND
            End Get
            Set(ByVal value As Double)
                _TSIG_ND = value
            End Set
        End Property

        Private _TSIG_PD As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("TSIG_PD"), CustomDescription("TSIG_PD"), _
            CustomCategory("S6C3"), CustomOrder(10), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property TSIG_PD() As Double
            Get
                Return _TSIG_PD
            End Get
            Set(ByVal value As Double)
                _TSIG_PD = value
            End Set
        End Property

        Private _GR_TSIG_ND As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_TSIG_ND"), CustomDescription("GR_TSIG_ND"), _
            CustomCategory("S6C3"), CustomOrder(11), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_TSIG_ND() As Double
            Get
                Return _GR_TSIG_ND
            End Get
            Set(ByVal value As Double)
                _GR_TSIG_ND = value
            End Set
        End Property

        Private _GR_TSIG_PD As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_TSIG_PD"), CustomDescription("GR_TSIG_PD"), _
            CustomCategory("S6C3"), CustomOrder(12), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_TSIG_PD() As Double
            Get
                Return _GR_TSIG_PD
            End Get
            Set(ByVal value As Double)
                _GR_TSIG_PD = value
            End Set
        End Property

        ''' <summary>
        ''' Second TSIG block; each value changes only through its own property.
        ''' </summary>
        Private _TSIG_NA As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("TSIG_NA"), CustomDescription("TSIG_NA"), _
            CustomCategory("S6C3"), CustomOrder(13), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property TSIG_NA() As Double
            Get
                Return _TSIG_NA
            End Get
            Set(ByVal value As Double)
                _TSIG_NA = value
            End Set
        End Property

        Private _TSIG_PA As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("TSIG_PA"), CustomDescription("TSIG_PA"), _
            CustomCategory("S6C3"), CustomOrder(14), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property TSIG_PA() As Double
            Get
                Return _TSIG_PA
            End Get
            Set(ByVal value As Double)
                _TSIG_PA = value
            End Set
        End Property

        Private _GR_TSIG_NA As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_TSIG_NA"), CustomDescription("GR_TSIG_NA"), _
            CustomCategory("S6C3"), CustomOrder(15), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_TSIG_NA() As Double
            Get
                Return _GR_TSIG_NA
            End Get
            Set(ByVal value As Double)
                _GR_TSIG_NA = value
            End Set
        End Property

        Private _GR_TSIG_PA As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_TSIG_PA"), CustomDescription("GR_TSIG_PA"), _
            CustomCategory("S6C3"), CustomOrder(16), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_TSIG_PA() As Double
            Get
                Return _GR_TSIG_PA
            End Get
            Set(ByVal value As Double)
                _GR_TSIG_PA = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Fourteen Doubles under S6C3 at CustomOrder 1 to 14, created with the section and edited in
    ''' place through the read-only MIDGAP property.
    ''' </summary>
    <Serializable()> _
    <TypeConverter(GetType(CustomExpandableObjectConverter))> _
    Public Class SectionMIDGAP
        Inherits BaseDescriptor

        ''' <summary>
        ''' MDDS, MADS and EDA lead the group, and their GR_ partners follow at orders 4 to 6.
        ''' </summary>
        Private _MDDS As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("MDDS"), CustomDescription("MDDS"), _
            CustomCategory("S6C3"), CustomOrder(1), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property MDDS() As Double
            Get
                Return _MDDS
            End Get
            Set(ByVal value As Double)
                _MDDS = value
            End Set
        End Property

        Private _MADS As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("MADS"), CustomDescription("MADS"), _
            CustomCategory("S6C3"), CustomOrder(2), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property MADS() As Double
            Get
                Return _MADS
            End Get
            Set(ByVal value As Double)
                _MADS = value
            End Set
        End Property

        Private _EDA As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("EDA"), CustomDescription("EDA"), _
            CustomCategory("S6C3"), CustomOrder(3), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property EDA() As Double
            Get
                Return _EDA
            End Get
            Set(ByVal value As Double)
                _EDA = value
            End Set
        End Property

        Private _GR_MDDS As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_MDDS"), CustomDescription("GR_MDDS"), _
            CustomCategory("S6C3"), CustomOrder(4), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_MDDS() As Double
            Get
                Return _GR_MDDS
            End Get
            Set(ByVal value As Double)
                _GR_MDDS = value
            End Set
        End Property

        Private _GR_MADS As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_MADS"), CustomDescription("GR_MADS"), _
            CustomCategory("S6C3"), CustomOrder(5), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_MADS() As Double
            Get
                Return _GR_MADS
            End Get
            Set(ByVal value As Double)
                _GR_MADS = value
            End Set
        End Property

        Private _GR_EDA As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_EDA"), CustomDescription("GR_EDA"), _
            CustomCategory("S6C3"), CustomOrder(6), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_EDA() As Double
            Get
                Return _GR_EDA
            End Get
            Set(ByVal value As Double)
                _GR_EDA = value
            End Set
        End Property

        ''' <summary>
        ''' MSIG_ND and its partner open the first of two sigma blocks, the ND and PD block at
        ''' orders 7 to 10.
        ''' </summary>
        Private _MSIG_ND As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("MSIG_ND"), CustomDescription("MSIG_ND"), _
            CustomCategory("S6C3"), CustomOrder(7), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property MSIG_ND() As Double
            Get
                Return _MSIG_ND
            End Get
            Set(ByVal value As Double)
                _MSIG_ND = value
            End Set
        End Property

        Private _MISG_PD As Double

        ''' <summary>
        ''' Each property passes its own name as a literal to CustomDisplayName and
        ''' CustomDescription, so renaming a property such as MISG_PD does not change these strings.
        ''' </summary>
        <DefaultValue(CDbl(0)), CustomDisplayName("MISG_PD"), CustomDescription("MISG_PD"), _
            CustomCategory("S6C3"), CustomOrder(8), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property MISG_PD() As Double
            Get
                Return _MISG_PD
            End Get
            Set(ByVal value As Double)
                _MISG_PD = value
            End Set
        End Property

        Private _GR_MSIG_ND As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_MSIG_ND"), CustomDescription("GR_MSIG_ND"), _
            CustomCategory("S6C3"), CustomOrder(9), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_MSIG_ND() As Double
            Get
                Return _GR_MSIG_ND
            End Get
            Set(ByVal value As Double)
                _GR_MSIG_ND = value
            End Set
        End Property

        Private _GR_MSIG_PD As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_MSIG_PD"), CustomDescription("GR_MSIG_PD"), _
            CustomCategory("S6C3"), CustomOrder(10), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_MSIG_PD() As Double
            Get
                Return _GR_MSIG_PD
            End Get
            Set(ByVal value As Double)
                _GR_MSIG_PD = value
            End Set
        End Property

        ''' <summary>
        ''' Second sigma block, NA and PA, at orders 11 to 14, stored apart from the ND and PD
        ''' block.
        ''' </summary>
        Private _MSIG_NA As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("MSIG_NA"), CustomDescription("MSIG_NA"), _
            CustomCategory("S6C3"), CustomOrder(11), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property MSIG_NA() As Double
            Get
                Return _MSIG_NA
            End Get
            Set(ByVal value As Double)
                _MSIG_NA = value
            End Set
        End Property

        Private _MISG_PA As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("MISG_PA"), CustomDescription("MISG_PA"), _
            CustomCategory("S6C3"), CustomOrder(12), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property MISG_PA() As Double
            Get
                Return _MISG_PA
            End Get
            Set(ByVal value As Double)
                _MISG_PA = value
            End Set
        End Property

        Private _GR_MSIG_NA As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_MSIG_NA"), CustomDescription("GR_MSIG_NA"), _
            CustomCategory("S6C3"), CustomOrder(13), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_MSIG_NA() As Double
            Get
                Return _GR_MSIG_NA
            End Get
            Set(ByVal value As Double)
                _GR_MSIG_NA = value
            End Set
        End Property

        Private _GR_MSIG_PA As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_MSIG_PA"), CustomDescription("GR_MSIG_PA"), _
            CustomCategory("S6C3"), CustomOrder(14), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_MSIG_PA() As Double
            Get
                Return _GR_MSIG_PA
            End Get
            Set(ByVal value As Double)
                _GR_MSIG_PA = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Four Doubles under S6C5: NC and NV, then GR_NC and GR_NV, each with its own field and a 0.0
    ''' start.
    ''' </summary>
    <Serializable()> _
    <TypeConverter(GetType(CustomExpandableObjectConverter))> _
    Public Class SectionEDOS
        Inherits BaseDescriptor

        Private _NC As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("NC"), CustomDescription("NC"), _
            CustomCategory("S6C5"), CustomOrder(1), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property NC() As Double
            Get
                Return _NC
            End Get
            Set(ByVal value As Double)
                _NC = value
            End Set
        End Property

        Private _NV As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("NV"), CustomDescription("NV"), _
            CustomCategory("S6C5"), CustomOrder(2), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property NV() As Double
            Get
                Return _NV
            End Get
            Set(ByVal value As Double)
                _NV = value
            End Set
        End Property

        Private _GR_NC As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_NC"), CustomDescription("GR_NC"), _
            CustomCategory("S6C5"), CustomOrder(3), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_NC() As Double
            Get
                Return _GR_NC
            End Get
            Set(ByVal value As Double)
                _GR_NC = value
            End Set
        End Property

        Private _GR_NV As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_NV"), CustomDescription("GR_NV"), _
            CustomCategory("S6C5"), CustomOrder(4), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_NV() As Double
            Get
                Return _GR_NV
            End Get
            Set(ByVal value As Double)
                _GR_NV = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Six Doubles. GR_ALPHA at order 4 has no plain ALPHA counterpart in this group, and AEGOPT
    ''' and DEGOPT follow it at 5 and 6.
    ''' </summary>
    <Serializable()> _
    <TypeConverter(GetType(CustomExpandableObjectConverter))> _
    Public Class SectionGAP
        Inherits BaseDescriptor

        Private _EG As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("EG"), CustomDescription("EG"), _
            CustomCategory("S6C5"), CustomOrder(1), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property EG() As Double
            Get
                Return _EG
            End Get
            Set(ByVal value As Double)
                _EG = value
            End Set
        End Property

        ''' <summary>
        ''' EGOPT is set independently of EG; neither setter reads the other.
        ''' </summary>
        Private _EGOPT As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("EGOPT"), CustomDescription("EGOPT"), _
            CustomCategory("S6C5"), CustomOrder(2), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property EGOPT() As Double
            Get
                Return _EGOPT
            End Get
            Set(ByVal value As Double)
                _EGOPT = value
            End Set
        End Property

        Private _GR_EG As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_EG"), CustomDescription("GR_EG"), _
            CustomCategory("S6C5"), CustomOrder(3), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_EG() As Double
            Get
                Return _GR_EG
            End Get
            Set(ByVal value As Double)
                _GR_EG = value
            End Set
        End Property

        Private _GR_ALPHA As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_ALPHA"), CustomDescription("GR_ALPHA"), _
            CustomCategory("S6C5"), CustomOrder(4), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_ALPHA() As Double
            Get
                Return _GR_ALPHA
            End Get
            Set(ByVal value As Double)
                _GR_ALPHA = value
            End Set
        End Property

        Private _AEGOPT As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("AEGOPT"), CustomDescription("AEGOPT"), _
            CustomCategory("S6C5"), CustomOrder(5), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property AEGOPT() As Double
            Get
                Return _AEGOPT
            End Get
            Set(ByVal value As Double)
                _AEGOPT = value
            End Set
        End Property

        Private _DEGOPT As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("DEGOPT"), CustomDescription("DEGOPT"), _
            CustomCategory("S6C5"), CustomOrder(6), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property DEGOPT() As Double
            Get
                Return _DEGOPT
            End Get
            Set(ByVal value As Double)
                _DEGOPT = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' EAFF and EPS each have a GR_ partner, and the order interleaves them: EAFF, GR_EAFF, EPS,
    ''' GR_EPS.
    ''' </summary>
    <Serializable()> _
    <TypeConverter(GetType(CustomExpandableObjectConverter))> _
    Public Class SectionAFF
        Inherits BaseDescriptor

        Private _EAFF As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("EAFF"), CustomDescription("EAFF"), _
            CustomCategory("S6C5"), CustomOrder(1), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property EAFF() As Double
            Get
                Return _EAFF
            End Get
            Set(ByVal value As Double)
                _EAFF = value
            End Set
        End Property

        Private _GR_EAFF As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_EAFF"), CustomDescription("GR_EAFF"), _
            CustomCategory("S6C5"), CustomOrder(2), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_EAFF() As Double
            Get
                Return _GR_EAFF
            End Get
            Set(ByVal value As Double)
                _GR_EAFF = value
            End Set
        End Property

        Private _EPS As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("EPS"), CustomDescription("EPS"), _
            CustomCategory("S6C5"), CustomOrder(3), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property EPS() As Double
            Get
                Return _EPS
            End Get
            Set(ByVal value As Double)
                _EPS = value
            End Set
        End Property

        Private _GR_EPS As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_EPS"), CustomDescription("GR_EPS"), _
            CustomCategory("S6C5"), CustomOrder(4), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_EPS() As Double
            Get
                Return _GR_EPS
            End Get
            Set(ByVal value As Double)
                _GR_EPS = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' EMOB and HMOB come first, then their GR_ partners; all four are independent Doubles starting
    ''' at 0.0.
    ''' </summary>
    <Serializable()> _
    <TypeConverter(GetType(CustomExpandableObjectConverter))> _
    Public Class SectionFCM
        Inherits BaseDescriptor

        Private _EMOB As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("EMOB"), CustomDescription("EMOB"), _
            CustomCategory("S6C5"), CustomOrder(1), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property EMOB() As Double
            Get
                Return _EMOB
            End Get
            Set(ByVal value As Double)
                _EMOB = value
            End Set
        End Property

        Private _HMOB As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("HMOB"), CustomDescription("HMOB"), _
            CustomCategory("S6C5"), CustomOrder(2), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property HMOB() As Double
            Get
                Return _HMOB
            End Get
            Set(ByVal value As Double)
                _HMOB = value
            End Set
        End Property

        Private _GR_EMOB As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_EMOB"), CustomDescription("GR_EMOB"), _
            CustomCategory("S6C5"), CustomOrder(3), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_EMOB() As Double
            Get
                Return _GR_EMOB
            End Get
            Set(ByVal value As Double)
                _GR_EMOB = value
            End Set
        End Property

        Private _GR_HMOB As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_HMOB"), CustomDescription("GR_HMOB"), _
            CustomCategory("S6C5"), CustomOrder(4), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_HMOB() As Double
            Get
                Return _GR_HMOB
            End Get
            Set(ByVal value As Double)
                _GR_HMOB = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Four Doubles under S6C6, in the same order as FCM: two values and then their GR_ partners.
    ''' </summary>
    <Serializable()> _
    <TypeConverter(GetType(CustomExpandableObjectConverter))> _
    Public Class SectionEMASSES
        Inherits BaseDescriptor

        Private _EEFM As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("EEFM"), CustomDescription("EEFM"), _
            CustomCategory("S6C6"), CustomOrder(1), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property EEFM() As Double
            Get
                Return _EEFM
            End Get
            Set(ByVal value As Double)
                _EEFM = value
            End Set
        End Property

        Private _HEFM As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("HEFM"), CustomDescription("HEFM"), _
            CustomCategory("S6C6"), CustomOrder(2), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property HEFM() As Double
            Get
                Return _HEFM
            End Get
            Set(ByVal value As Double)
                _HEFM = value
            End Set
        End Property

        Private _GR_EEFM As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_EEFM"), CustomDescription("GR_EEFM"), _
            CustomCategory("S6C6"), CustomOrder(3), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_EEFM() As Double
            Get
                Return _GR_EEFM
            End Get
            Set(ByVal value As Double)
                _GR_EEFM = value
            End Set
        End Property

        Private _GR_HEFM As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_HEFM"), CustomDescription("GR_HEFM"), _
            CustomCategory("S6C6"), CustomOrder(4), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_HEFM() As Double
            Get
                Return _GR_HEFM
            End Get
            Set(ByVal value As Double)
                _GR_HEFM = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Shares S6C6 with EMASSES. Here the partners are named GR_RLOC and GR_DLOC, without the _MT
    ''' suffix of RLOC_MT and DLOC_MT.
    ''' </summary>
    <Serializable()> _
    <TypeConverter(GetType(CustomExpandableObjectConverter))> _
    Public Class SectionMTUNN
        Inherits BaseDescriptor

        Private _RLOC_MT As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("RLOC_MT"), CustomDescription("RLOC_MT"), _
            CustomCategory("S6C6"), CustomOrder(1), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property RLOC_MT() As Double
            Get
                Return _RLOC_MT
            End Get
            Set(ByVal value As Double)
                _RLOC_MT = value
            End Set
        End Property

        Private _DLOC_MT As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("DLOC_MT"), CustomDescription("DLOC_MT"), _
            CustomCategory("S6C6"), CustomOrder(2), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property DLOC_MT() As Double
            Get
                Return _DLOC_MT
            End Get
            Set(ByVal value As Double)
                _DLOC_MT = value
            End Set
        End Property

        ''' <summary>
        ''' GR_RLOC pairs with RLOC_MT by order only; setting one leaves the other unchanged.
        ''' </summary>
        Private _GR_RLOC As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_RLOC"), CustomDescription("GR_RLOC"), _
            CustomCategory("S6C6"), CustomOrder(3), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_RLOC() As Double
            Get
                Return _GR_RLOC
            End Get
            Set(ByVal value As Double)
                _GR_RLOC = value
            End Set
        End Property

        Private _GR_DLOC As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("GR_DLOC"), CustomDescription("GR_DLOC"), _
            CustomCategory("S6C6"), CustomOrder(4), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property GR_DLOC() As Double
            Get
                Return _GR_DLOC
            End Get
            Set(ByVal value As Double)
                _GR_DLOC = value
            End Set
        End Property
    End Class
#End Region

End Class
