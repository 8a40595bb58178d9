Namespace Bool
Public Module ModBool

  ''' <summary>
  ''' Gives 1 for True and 0 for False, not the -1 that CInt(True) gives in Visual Basic.
  ''' </summary>
  Public Function ToInt(Valeur As Boolean) As Integer
    If (Valeur = True) Then Return 1
    Return 0
  End Function

  Public Function ToOuiNon(Valeur As Boolean) As String
    If (Valeur = True) Then Return "Oui"
    Return "Non"
  End Function

  ''' <summary>
  ''' Only exactly 1 maps to True, so 2 or -1 give False.
  ''' </summary>
  Public Function FromInt(Valeur As Integer) As Boolean
    If (Valeur = 1) Then Return True
    Return False
  End Function

  Public Function Inverser(Valeur As Boolean) As Boolean
    If (Valeur = True) Then Return False
    Return True
  End Function

End Module
End Namespace
