''' <summary>
''' Pairs a Long ID, kept internally as text and converted back on read, with a label that ToString
''' returns for display.
''' </summary>
Public Class ClsItem

  Private _ID As String
  Private _Libelle As String

  Public Sub New(ID As Long, Libelle As String)
    _ID = CStr(ID)
    _Libelle = Libelle
  End Sub

  Public ReadOnly Property ID() As Long
    Get
      Return CLng(_ID)
    End Get
  End Property

  Public ReadOnly Property Libelle() As String
    Get
      Return _Libelle
    End Get
  End Property

  Public Overrides Function ToString() As String
    Return _Libelle
  End Function

End Class
