''' <summary>
''' Typed DataSet for the XML export (MainIO.Exporting writes ForestStats.xml) and the XML import
''' (MainIO.ImportXML reads it back). Five tables, LandOwners > Properties > Stands > Plots >
''' Trees, joined by nested relations: a parent's Created value is held in the child's link column
''' (LandOwner, Property, Stand, Plot), so WriteXml nests each child inside its parent element.
''' The schema is built in the constructor, so ReadXml fills these tables with typed rows.
''' Created values are timestamps to the second and may repeat (the trees of one save share one),
''' so the relations create no unique or foreign key constraints.
''' </summary>
Public Class Exporting
    Inherits DataSet

    ''' <summary>
    ''' Each field holds the same instance that the constructor adds to Tables and joins by
    ''' relations. The typed properties return that instance, so code that reaches a table either
    ''' way works on one object.
    ''' </summary>
    Private m_LandOwners As LandOwnersDataTable
    Private m_Properties As PropertiesDataTable
    Private m_Stands As StandsDataTable
    Private m_Plots As PlotsDataTable
    Private m_Trees As TreesDataTable

    ''' <summary>
    ''' Order matters here: all five tables go into Tables before any relation is added. A DataSet
    ''' only accepts a relation whose tables it already holds, so reversing the steps makes
    ''' Relations.Add throw.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' WriteXml uses DataSetName as the root element and each table's name as its row element.
        ' Renaming any of them changes the element names that a later ReadXml expects to find.
        DataSetName = "Exporting"
        m_LandOwners = New LandOwnersDataTable
        m_Properties = New PropertiesDataTable
        m_Stands = New StandsDataTable
        m_Plots = New PlotsDataTable
        m_Trees = New TreesDataTable
        Tables.Add(m_LandOwners)
        Tables.Add(m_Properties)
        Tables.Add(m_Stands)
        Tables.Add(m_Plots)
        Tables.Add(m_Trees)
        ' Each call links one level to the next. DataRelation needs both columns to share a
        ' DataType, which is why every link column is declared as Date, like Created.
        AddNestedRelation("LandOwners_Properties", m_LandOwners, m_Properties, "LandOwner")
        AddNestedRelation("Properties_Stands", m_Properties, m_Stands, "Property")
        AddNestedRelation("Stands_Plots", m_Stands, m_Plots, "Stand")
        AddNestedRelation("Plots_Trees", m_Plots, m_Trees, "Plot")
    End Sub

    Public ReadOnly Property LandOwners() As LandOwnersDataTable
        Get
            Return m_LandOwners
        End Get
    End Property

    Public ReadOnly Property Properties() As PropertiesDataTable
        Get
            Return m_Properties
        End Get
    End Property

    Public ReadOnly Property Stands() As StandsDataTable
        Get
            Return m_Stands
        End Get
    End Property

    Public ReadOnly Property Plots() As PlotsDataTable
        Get
            Return m_Plots
        End Get
    End Property

    Public ReadOnly Property Trees() As TreesDataTable
        Get
            Return m_Trees
        End Get
    End Property

    ' Parent.Created -> child.sLinkColumn. createConstraints False: no unique key on Created.
    Private Sub AddNestedRelation(ByVal sName As String, ByVal dtParent As DataTable, ByVal dtChild As DataTable, ByVal sLinkColumn As String)
        ' Both columns are looked up by name, so the link column must be one that the child
        ' table's constructor created. The final False means no unique constraint on the parent's
        ' Created and no foreign key on the child column, so Rows.Add accepts repeated or
        ' unmatched values.
        Dim oRelation As New DataRelation(sName, dtParent.Columns("Created"), dtChild.Columns(sLinkColumn), False)
        ' With Nested set, WriteXml places each child row inside the element of the parent row
        ' whose Created equals the child's link value, rather than listing it under the root.
        oRelation.Nested = True
        Relations.Add(oRelation)
    End Sub

    ' Dates are written to the XML without a time zone offset and read back unchanged, so the
    ' Created keys survive an export on one machine and an import on another.
    Private Shared Sub AddColumns(ByVal dt As DataTable, ByVal ParamArray aColumns() As Object)
        Dim i As Integer
        Dim oColumn As DataColumn
        ' Arguments come in name/type pairs, so i visits 0, 2, 4 and so on, and i + 1 is that
        ' name's type. For the Plots call, eight arguments give a UBound of 7, the loop runs at 0,
        ' 2, 4 and 6, and four columns result. An odd count makes aColumns(i + 1) fall outside the
        ' array and throw, and a second item that is not a Type fails the CType.
        For i = 0 To UBound(aColumns) Step 2
            ' Columns are appended in argument order, and each Add*Row method relies on that order
            ' when it assigns ItemArray by position.
            oColumn = dt.Columns.Add(CStr(aColumns(i)), CType(aColumns(i + 1), Type))
            If oColumn.DataType Is GetType(Date) Then
                ' This is set while the table is still empty, as every constructor here does. A
                ' DataTable restricts changes to DateTimeMode once it holds rows.
                oColumn.DateTimeMode = DataSetDateTime.Unspecified
            End If
        Next
    End Sub

#Region "LandOwners"

    ''' <summary>
    ''' This is the top of the hierarchy, so it has no link column; its Created values are what
    ''' Properties.LandOwner holds.
    ''' </summary>
    Public Class LandOwnersDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("LandOwners")
            ' Ten columns, with Created at index 8 and LastUpdate at index 9, matching the
            ' ItemArray built in AddLandOwnersRow.
            AddColumns(Me, "Name", GetType(String), "AddressLine1", GetType(String), "AddressLine2", GetType(String), _
                "City", GetType(String), "State", GetType(String), "PostalCode", GetType(String), "Phone", GetType(String), _
                "EmailAddress", GetType(String), "Created", GetType(Date), "LastUpdate", GetType(Date))
        End Sub

        Public Function AddLandOwnersRow(ByVal Name As String, ByVal AddressLine1 As String, ByVal AddressLine2 As String, ByVal City As String, ByVal State As String, ByVal PostalCode As String, ByVal Phone As String, ByVal EmailAddress As String, ByVal Created As Date, ByVal LastUpdate As Date) As LandOwnersRow
            ' NewRow builds the row through NewRowFromBuilder, so the result is already a
            ' LandOwnersRow and the cast succeeds.
            Dim dr As LandOwnersRow = CType(NewRow(), LandOwnersRow)
            ' ItemArray assigns by position, not by name, so the first value goes to Name and the
            ' ninth to Created. A value that cannot be stored in its column's type throws, and the
            ' row is then never added.
            dr.ItemArray = New Object() {Name, AddressLine1, AddressLine2, City, State, PostalCode, Phone, EmailAddress, Created, LastUpdate}
            ' With no constraints on the table, Rows.Add accepts a row whose Created repeats an
            ' existing one.
            Rows.Add(dr)
            Return dr
        End Function

        ''' <summary>
        ''' Every row this table creates comes from here, whether through NewRow or while ReadXml
        ''' loads the file, so the casts to LandOwnersRow in this class hold.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New LandOwnersRow(builder)
        End Function

        ''' <summary>
        ''' DataTable uses this type when it builds row arrays, so arrays of this table's rows come
        ''' back typed, and the array casts in the Get*Rows methods rely on that.
        ''' </summary>
        Protected Overrides Function GetRowType() As Type
            Return GetType(LandOwnersRow)
        End Function
    End Class

    Public Class LandOwnersRow
        Inherits DataRow

        ''' <summary>
        ''' Friend keeps row creation inside the table's NewRowFromBuilder, because a DataRow needs
        ''' the builder that its table supplies.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public ReadOnly Property Name() As String
            Get
                ' CStr throws on DBNull. If a value is missing, for example an element absent from
                ' an imported XML file, this getter throws instead of returning an empty string.
                ' CDate, CLng, CDec and CBool behave the same way in every getter of these row
                ' classes.
                Return CStr(Me("Name"))
            End Get
        End Property

        Public ReadOnly Property AddressLine1() As String
            Get
                Return CStr(Me("AddressLine1"))
            End Get
        End Property

        Public ReadOnly Property AddressLine2() As String
            Get
                Return CStr(Me("AddressLine2"))
            End Get
        End Property

        Public ReadOnly Property City() As String
            Get
                Return CStr(Me("City"))
            End Get
        End Property

        Public ReadOnly Property State() As String
            Get
                Return CStr(Me("State"))
            End Get
        End Property

        Public ReadOnly Property PostalCode() As String
            Get
                Return CStr(Me("PostalCode"))
            End Get
        End Property

        Public ReadOnly Property Phone() As String
            Get
                Return CStr(Me("Phone"))
            End Get
        End Property

        Public ReadOnly Property EmailAddress() As String
            Get
                Return CStr(Me("EmailAddress"))
            End Get
        End Property

        Public ReadOnly Property Created() As Date
            Get
                ' This is the key that this owner's properties hold in their LandOwner column.
                Return CDate(Me("Created"))
            End Get
        End Property

        Public ReadOnly Property LastUpdate() As Date
            Get
                Return CDate(Me("LastUpdate"))
            End Get
        End Property

        Public Function GetPropertiesRows() As PropertiesRow()
            ' Returns the Properties rows whose LandOwner equals this row's Created. Created is
            ' only to the second and unchecked, so two owners created in the same second each get
            ' both owners' properties. The array is already typed PropertiesRow() through that
            ' table's GetRowType, so the CType succeeds.
            Return CType(GetChildRows(Table.ChildRelations("LandOwners_Properties")), PropertiesRow())
        End Function
    End Class

#End Region

#Region "Properties"

    Public Class PropertiesDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("Properties")
            ' Ten columns, with LandOwner at index 4 as the link to the parent's Created. It must
            ' keep the Date type for the relation to be built.
            AddColumns(Me, "Description", GetType(String), "Section", GetType(String), "Township", GetType(String), _
                "County", GetType(String), "LandOwner", GetType(Date), "Created", GetType(Date), "LastUpdate", GetType(Date), _
                "Range", GetType(String), "State", GetType(String), "Timber", GetType(Boolean))
        End Sub

        ' A parent row, when given, sets LandOwner to its Created (the same for all Add*Row).
        Public Function AddPropertiesRow(ByVal Description As String, ByVal Section As String, ByVal Township As String, ByVal County As String, ByVal LandOwner As Date, ByVal Created As Date, ByVal LastUpdate As Date, ByVal Range As String, ByVal State As String, ByVal Timber As Boolean, ByVal parentLandOwnersRow As LandOwnersRow) As PropertiesRow
            Dim dr As PropertiesRow = CType(NewRow(), PropertiesRow)
            ' Without a parent row, the LandOwner argument is stored as passed. A caller can
            ' therefore link by value alone, and a value that matches no owner leaves the row
            ' without a parent.
            If parentLandOwnersRow IsNot Nothing Then LandOwner = parentLandOwnersRow.Created
            ' The order here is positional again: LandOwner is fifth and Timber is last, as in the
            ' constructor's column list.
            dr.ItemArray = New Object() {Description, Section, Township, County, LandOwner, Created, LastUpdate, Range, State, Timber}
            Rows.Add(dr)
            Return dr
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New PropertiesRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(PropertiesRow)
        End Function
    End Class

    Public Class PropertiesRow
        Inherits DataRow

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public ReadOnly Property Description() As String
            Get
                Return CStr(Me("Description"))
            End Get
        End Property

        Public ReadOnly Property Section() As String
            Get
                Return CStr(Me("Section"))
            End Get
        End Property

        Public ReadOnly Property Township() As String
            Get
                Return CStr(Me("Township"))
            End Get
        End Property

        Public ReadOnly Property County() As String
            Get
                Return CStr(Me("County"))
            End Get
        End Property

        Public ReadOnly Property LandOwner() As Date
            Get
                ' When the row was added with a parent, this equals the Created of the owning
                ' LandOwnersRow.
                Return CDate(Me("LandOwner"))
            End Get
        End Property

        Public ReadOnly Property Created() As Date
            Get
                Return CDate(Me("Created"))
            End Get
        End Property

        Public ReadOnly Property LastUpdate() As Date
            Get
                Return CDate(Me("LastUpdate"))
            End Get
        End Property

        Public ReadOnly Property Range() As String
            Get
                Return CStr(Me("Range"))
            End Get
        End Property

        Public ReadOnly Property State() As String
            Get
                Return CStr(Me("State"))
            End Get
        End Property

        Public ReadOnly Property Timber() As Boolean
            Get
                Return CBool(Me("Timber"))
            End Get
        End Property

        Public Function GetStandsRows() As StandsRow()
            ' Returns the Stands rows whose Property value equals this row's Created. The same
            ' sharing on repeated timestamps as in GetPropertiesRows applies.
            Return CType(GetChildRows(Table.ChildRelations("Properties_Stands")), StandsRow())
        End Function
    End Class

#End Region

#Region "Stands"

    Public Class StandsDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("Stands")
            ' Thirteen columns, with the link column named Property at index 8. Acreage,
            ' PrismFactor and Slope are Long, so they hold only whole numbers.
            AddColumns(Me, "Description", GetType(String), "Acreage", GetType(Long), "ReadingDate", GetType(Date), _
                "PrismFactor", GetType(Long), "Slope", GetType(Long), "GPS", GetType(String), "Created", GetType(Date), _
                "LastUpdate", GetType(Date), "Property", GetType(Date), "StandingTree", GetType(Boolean), _
                "Name", GetType(String), "Practice", GetType(String), "PracticeYear", GetType(String))
        End Sub

        ' Practice is the practice text, not its ID.
        Public Function AddStandsRow(ByVal Description As String, ByVal Acreage As Long, ByVal ReadingDate As Date, ByVal PrismFactor As Long, ByVal Slope As Long, ByVal GPS As String, ByVal Created As Date, ByVal LastUpdate As Date, ByVal _Property As Date, ByVal StandingTree As Boolean, ByVal Name As String, ByVal Practice As String, ByVal PracticeYear As String, ByVal parentPropertiesRow As PropertiesRow) As StandsRow
            Dim dr As StandsRow = CType(NewRow(), StandsRow)
            ' _Property is the parameter for the Property column, and a parent row replaces
            ' whatever value the caller passed.
            If parentPropertiesRow IsNot Nothing Then _Property = parentPropertiesRow.Created
            ' The values must follow the thirteen columns above, with _Property ninth and
            ' PracticeYear last.
            dr.ItemArray = New Object() {Description, Acreage, ReadingDate, PrismFactor, Slope, GPS, Created, LastUpdate, _Property, StandingTree, Name, Practice, PracticeYear}
            Rows.Add(dr)
            Return dr
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New StandsRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(StandsRow)
        End Function
    End Class

    Public Class StandsRow
        Inherits DataRow

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public ReadOnly Property Description() As String
            Get
                Return CStr(Me("Description"))
            End Get
        End Property

        Public ReadOnly Property Acreage() As Long
            Get
                Return CLng(Me("Acreage"))
            End Get
        End Property

        Public ReadOnly Property ReadingDate() As Date
            Get
                Return CDate(Me("ReadingDate"))
            End Get
        End Property

        Public ReadOnly Property PrismFactor() As Long
            Get
                Return CLng(Me("PrismFactor"))
            End Get
        End Property

        Public ReadOnly Property Slope() As Long
            Get
                Return CLng(Me("Slope"))
            End Get
        End Property

        Public ReadOnly Property GPS() As String
            Get
                Return CStr(Me("GPS"))
            End Get
        End Property

        Public ReadOnly Property Created() As Date
            Get
                Return CDate(Me("Created"))
            End Get
        End Property

        Public ReadOnly Property LastUpdate() As Date
            Get
                Return CDate(Me("LastUpdate"))
            End Get
        End Property

        ' Column "Property"; the leading underscore avoids the keyword.
        Public ReadOnly Property _Property() As Date
            Get
                Return CDate(Me("Property"))
            End Get
        End Property

        Public ReadOnly Property StandingTree() As Boolean
            Get
                Return CBool(Me("StandingTree"))
            End Get
        End Property

        Public ReadOnly Property Name() As String
            Get
                Return CStr(Me("Name"))
            End Get
        End Property

        Public ReadOnly Property Practice() As String
            Get
                Return CStr(Me("Practice"))
            End Get
        End Property

        Public ReadOnly Property PracticeYear() As String
            Get
                Return CStr(Me("PracticeYear"))
            End Get
        End Property

        Public Function GetPlotsRows() As PlotsRow()
            ' Returns the Plots rows whose Stand column equals this stand's Created, with the same
            ' timestamp sharing as the other child lookups.
            Return CType(GetChildRows(Table.ChildRelations("Stands_Plots")), PlotsRow())
        End Function
    End Class

#End Region

#Region "Plots"

    Public Class PlotsDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("Plots")
            ' Four columns, with Stand at index 1 as the link to StandsRow.Created.
            AddColumns(Me, "Notes", GetType(String), "Stand", GetType(Date), "Created", GetType(Date), "LastUpdate", GetType(Date))
        End Sub

        Public Function AddPlotsRow(ByVal Notes As String, ByVal Stand As Date, ByVal Created As Date, ByVal LastUpdate As Date, ByVal parentStandsRow As StandsRow) As PlotsRow
            Dim dr As PlotsRow = CType(NewRow(), PlotsRow)
            ' As in the other Add*Row methods, a parent row takes precedence over the Stand
            ' argument.
            If parentStandsRow IsNot Nothing Then Stand = parentStandsRow.Created
            dr.ItemArray = New Object() {Notes, Stand, Created, LastUpdate}
            Rows.Add(dr)
            Return dr
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New PlotsRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(PlotsRow)
        End Function
    End Class

    Public Class PlotsRow
        Inherits DataRow

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public ReadOnly Property Notes() As String
            Get
                Return CStr(Me("Notes"))
            End Get
        End Property

        Public ReadOnly Property Stand() As Date
            Get
                Return CDate(Me("Stand"))
            End Get
        End Property

        Public ReadOnly Property Created() As Date
            Get
                Return CDate(Me("Created"))
            End Get
        End Property

        Public ReadOnly Property LastUpdate() As Date
            Get
                Return CDate(Me("LastUpdate"))
            End Get
        End Property

        Public Function GetTreesRows() As TreesRow()
            ' Returns the Trees rows whose Plot value equals this plot's Created. Trees from
            ' another plot created in the same second are returned as well.
            Return CType(GetChildRows(Table.ChildRelations("Plots_Trees")), TreesRow())
        End Function
    End Class

#End Region

#Region "Trees"

    Public Class TreesDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("Trees")
            ' Eleven columns, with Plot at index 7 as the link to PlotsRow.Created. Length is the
            ' only Decimal column in the dataset, so it keeps fractions, while DBH, Quantity and
            ' TaperFactor hold whole Long values.
            AddColumns(Me, "SpeciesCode", GetType(String), "ClassID", GetType(String), "DBH", GetType(Long), _
                "Length", GetType(Decimal), "TenYear", GetType(String), "Quantity", GetType(Long), _
                "TaperFactor", GetType(Long), "Plot", GetType(Date), "Created", GetType(Date), _
                "LastUpdate", GetType(Date), "TreeID", GetType(Long))
        End Sub

        ''' <summary>
        ''' Trees are the leaves of the hierarchy, so TreesRow has no method for child rows and no
        ''' relation starts at this table.
        ''' </summary>
        Public Function AddTreesRow(ByVal SpeciesCode As String, ByVal ClassID As String, ByVal DBH As Long, ByVal Length As Decimal, ByVal TenYear As String, ByVal Quantity As Long, ByVal TaperFactor As Long, ByVal Plot As Date, ByVal Created As Date, ByVal LastUpdate As Date, ByVal TreeID As Long, ByVal parentPlotsRow As PlotsRow) As TreesRow
            Dim dr As TreesRow = CType(NewRow(), TreesRow)
            If parentPlotsRow IsNot Nothing Then Plot = parentPlotsRow.Created
            ' The order is positional: Plot is eighth, Created ninth and TreeID last, matching the
            ' constructor above.
            dr.ItemArray = New Object() {SpeciesCode, ClassID, DBH, Length, TenYear, Quantity, TaperFactor, Plot, Created, LastUpdate, TreeID}
            Rows.Add(dr)
            Return dr
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New TreesRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(TreesRow)
        End Function
    End Class

    Public Class TreesRow
        Inherits DataRow

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public ReadOnly Property SpeciesCode() As String
            Get
                Return CStr(Me("SpeciesCode"))
            End Get
        End Property

        Public ReadOnly Property ClassID() As String
            Get
                Return CStr(Me("ClassID"))
            End Get
        End Property

        Public ReadOnly Property DBH() As Long
            Get
                Return CLng(Me("DBH"))
            End Get
        End Property

        Public ReadOnly Property Length() As Decimal
            Get
                Return CDec(Me("Length"))
            End Get
        End Property

        Public ReadOnly Property TenYear() As String
            Get
                Return CStr(Me("TenYear"))
            End Get
        End Property

        Public ReadOnly Property Quantity() As Long
            Get
                Return CLng(Me("Quantity"))
            End Get
        End Property

        Public ReadOnly Property TaperFactor() As Long
            Get
                Return CLng(Me("TaperFactor"))
            End Get
        End Property

        Public ReadOnly Property Plot() As Date
            Get
                Return CDate(Me("Plot"))
            End Get
        End Property

        Public ReadOnly Property Created() As Date
            Get
                Return CDate(Me("Created"))
            End Get
        End Property

        Public ReadOnly Property LastUpdate() As Date
            Get
                Return CDate(Me("LastUpdate"))
            End Get
        End Property

        Public ReadOnly Property TreeID() As Long
            Get
                Return CLng(Me("TreeID"))
            End Get
        End Property
    End Class

#End Region

End Class
