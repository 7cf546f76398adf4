Namespace Controls
    Public Class CheckBox
        ''' <summary>
        ''' Default mode lists the indexes of True entries, so {True, False, True, True} gives
        ''' "0,2,3". Mode True writes one entry per state, as returned by
        ''' Core.Variables.GetProperBooleanValue, all comma-separated. An empty array gives "".
        ''' </summary>
        Public Shared Function JoinCheckboxStates(states As Boolean(), Optional mode As Boolean = False) As String
            ''Document the day 12-27-2019
            ''Individualys creating string from array
            'In case with states creating strings that contains indexes in string cheched with True Value
            'For the examle 0,1,2,3,7 checked only from start to fourth and last. But if 4,5,6 is not chekced that can mean deary string
            'In case with 1 and 0, that table for state table

            Dim text As String = ""

            'Default mode when need to create string from indexes
            If mode = False Then
                For i As Integer = 0 To states.Count - 1
                    If states(i) = True Then
                        If text = "" Then
                            text = i.ToString
                        Else
                            text &= "," & i
                        End If
                    End If
                Next


                'This is mode for 1 and 0 string, when we taking string cheking and assign 1 to cheked and 0 don`t cheked
                'Whats mean incex of string idnemtify cheked or not
            Else
                For i As Integer = 0 To states.Count - 1
                    If text = "" Then
                        text = CStr(Core.Variables.GetProperBooleanValue(states(i)))
                    Else
                        text &= "," & CStr(Core.Variables.GetProperBooleanValue(states(i)))
                    End If
                Next


            End If

            Return text
        End Function

        Public Shared Function GetCheckboxStates(str As String, Optional mode As Boolean = False, Optional count As Integer = 10) As Boolean()
            Dim chekList As New List(Of Boolean)

            ''Function is created follow way that can`t damage some different way of types of string
            ''Mode is responsible of what kind of string is.
            ''Needed about three string types  follow way. One that not including false state and using count incpection and looping for execution.
            ''Main part is that total count insi of array is goign to be less then count incpecton

            ''Function that transform from text to array that contains state.
            ''From string that was transformed when string is 1 and 0
            'To bool table with Boolean values
            'Mode parameter defines array crating mode by string 1 and 0 true or string without false if mode True and default  false

            str = str.Replace(".", ",")
            ' Dots were turned into commas above, so "0.2" reads like "0,2". Passing Nothing
            ' throws there.
            Dim chekedArray As List(Of String) = str.Split(",").ToList
            Dim difcount As Integer = 0

            'Mode of string where cheked values or False statement evenrything not as true or false
            If mode = False Then
                ' The result always has exactly count entries. Index i is True when the text i
                ' appears among the tokens, so "0,2" with count 4 gives {True, False, True,
                ' False}. Tokens at or past count are ignored.
                For i As Integer = 0 To count - 1
                    ' Tokens are compared as plain text without trimming, so in "0, 2" only index
                    ' 0 matches.
                    If chekedArray.Contains(i) = True Then
                        chekList.Add(True)
                        difcount += 1
                        'Here when count exited requered values when array contains and solving as true and other just False
                        'That shouldn`t create problems if statement contains something wrong

                    Else
                        chekList.Add(False)
                    End If
                Next

            Else
                'Mode of string when states is in binary format and application described imposible case of Cheked or Uncehcked
                'It`s looking for check str and add step by step
                For i As Integer = 0 To chekedArray.Count - 1

                    ' The length follows the token count, not count. Tokens other than "1" and "0"
                    ' are skipped, so "1,0,x,1" gives {True, False, True} and an empty string
                    ' gives an empty array.
                    If chekedArray(i) = "1" Then
                        chekList.Add(True)
                    ElseIf chekedArray(i) = "0" Then
                        chekList.Add(False)
                    End If

                    'Here looking fo str where 1 and 0 that can be recognised as True and False statement
                    'This part of code was writhed without count incpecton  because total count of array is outside of array count
                    'and that is no need that check for same count as it need to be on array and scape from repatition string.
                    'That also can be check by if statement where if array length is more like 300 simbols and incpection count is
                    'set to be 30 and 40 and 50 that`s can make problems by breaking all array. If count of true injected state
                    'is more the `string`s count.
                    'It is important to mention. That this mode of string transformation to array will strongly depends on some circumstances.
                Next

            End If

            Return chekList.ToArray
        End Function
    End Class
End Namespace
