Namespace Core
Public Class CharsConversions

  ''' <summary>
  ''' No target letter is also a source letter of a later step, so the order of the steps does not
  ''' change the result; a Nothing argument throws at the first Replace.
  ''' </summary>
  Public Shared Function Charc_swli(s As String) As String
    s = s.Replace("À", "Ą").Replace("à", "ą")
    s = s.Replace("Æ", "Ę").Replace("æ", "ę")
    s = s.Replace("Ë", "Ė").Replace("ë", "ė")
    s = s.Replace("È", "Č").Replace("è", "č")
    s = s.Replace("Á", "Į").Replace("á", "į")
    s = s.Replace("Ø", "Ų").Replace("ø", "ų")
    s = s.Replace("Û", "Ū").Replace("û", "ū")
    s = s.Replace("Ð", "Š").Replace("ð", "š")
    s = s.Replace("Þ", "Ž").Replace("þ", "ž")
    Charc_swli = s
  End Function

  ''' <summary>
  ''' This mapping is lossy: Æ and Ë both become E, and Ø and Û both become U, so the result cannot
  ''' be mapped back.
  ''' </summary>
  Public Shared Function Charc_swla(s As String) As String
    s = s.Replace("À", "A").Replace("à", "a")
    s = s.Replace("Æ", "E").Replace("æ", "e")
    s = s.Replace("Ë", "E").Replace("ë", "e")
    s = s.Replace("È", "C").Replace("è", "c")
    s = s.Replace("Á", "I").Replace("á", "i")
    s = s.Replace("Ø", "U").Replace("ø", "u")
    s = s.Replace("Û", "U").Replace("û", "u")
    s = s.Replace("Ð", "S").Replace("ð", "s")
    s = s.Replace("Þ", "Z").Replace("þ", "z")
    Charc_swla = s
  End Function

  Public Shared Function Charc_lisw(s As String) As String
    s = s.Replace("Ą", "À").Replace("ą", "à")
    s = s.Replace("Ę", "Æ").Replace("ę", "æ")
    s = s.Replace("Ė", "Ë").Replace("ė", "ë")
    s = s.Replace("Č", "È").Replace("č", "è")
    s = s.Replace("Į", "Á").Replace("į", "á")
    s = s.Replace("Ų", "Ø").Replace("ų", "ø")
    s = s.Replace("Ū", "Û").Replace("ū", "û")
    s = s.Replace("Š", "Ð").Replace("š", "ð")
    s = s.Replace("Ž", "Þ").Replace("ž", "þ")
    Charc_lisw = s
  End Function

  Public Shared Function Charc_lila(s As String) As String
    s = s.Replace("Ą", "A").Replace("ą", "a")
    s = s.Replace("Ę", "E").Replace("ę", "e")
    s = s.Replace("Ė", "E").Replace("ė", "e")
    s = s.Replace("Č", "C").Replace("č", "c")
    s = s.Replace("Į", "I").Replace("į", "i")
    s = s.Replace("Ų", "U").Replace("ų", "u")
    s = s.Replace("Ū", "U").Replace("ū", "u")
    s = s.Replace("Š", "S").Replace("š", "s")
    s = s.Replace("Ž", "Z").Replace("ž", "z")
    Charc_lila = s
  End Function

End Class
End Namespace
