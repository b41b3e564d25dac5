''' <summary>
''' Class for SQLite database interface. Represents a generic item to store in the database.
''' Every item ideally needs to have a unique identifier (ID) which stored in the Key field.
''' The Name property can be overloaded by a property which contains the primary text
''' returned by a SQLite query - ie ToString()
''' ToString() needs to be overridden to provide the popluated value of the property
''' which makes up the item identifier when needed elsewhere in the code
''' </summary>
Public Class DBListItem
  Private pKey As Integer
  Private pName As String

  Public Sub New()

  End Sub
  Public Sub New(ByVal key As Integer)
    pKey = key
  End Sub
  Public Sub New(ByVal name As String)
    pName = name
  End Sub
  Public Sub New(ByVal i As Integer, ByVal n As String)
    pKey = i
    pName = n
  End Sub
  Public Property Key() As Integer
    Get
      Return pKey
    End Get
    Set(ByVal value As Integer)
      pKey = value
    End Set
  End Property
  Public Property Name() As String
    Get
      Return pName
    End Get
    Set(ByVal value As String)
      pName = value
    End Set
  End Property
  ''' <summary>
  ''' Returns Nothing when the item was built without a name, e.g. with the default or key-only
  ''' constructor.
  ''' </summary>
  Public Overrides Function ToString() As String
    Return pName
  End Function
  ''' <summary>
  ''' Matches on Key only, whatever the names are. obj must not be Nothing, or reading its Key
  ''' throws.
  ''' </summary>
  Public Function CompareKeys(ByVal obj As DBListItem) As Boolean
    Return pKey = obj.Key
  End Function
  ''' <summary>
  ''' Uses the String = operator, so an unset (Nothing) name matches an empty one.
  ''' </summary>
  Public Function CompareNames(ByVal obj As DBListItem) As Boolean
    Return Name = obj.Name
  End Function
End Class
