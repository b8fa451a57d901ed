''' <summary>
''' Refills the customer form's lists from Params (areas, cities, categories, occupations, religions,
''' blood groups, family members), on whichever open customer form holds that list.
''' </summary>
Public Module areacitycate
    ''' <summary>The combo filled with the distinct active values of the Params column.</summary>
    Friend Function ParamsBox(ByVal Cbo As ComboBox, ByVal Column As String) As ComboBox
        Return FillComboBoxNormal(Cbo, "select distinct " & Column & " from Params where isnull(" & Column & ",'')<>'' and isnull(Active,'')<>'N' order by " & Column, MainCon, "")
    End Function

    Private Sub Fill(ByVal ComboName As String, ByVal Column As String)
        For Each F As Form In Application.OpenForms
            For Each C As Control In F.Controls.Find(ComboName, True)
                If TypeOf C Is ComboBox Then ParamsBox(C, Column)
            Next
        Next
    End Sub

    Public Sub area1(ByVal g As Double)
        Fill("CboArea", "Area")
    End Sub

    Public Sub city1(ByVal g As Double)
        Fill("CboCity", "City")
    End Sub

    Public Sub cate(ByVal g As Double)
        Fill("CboCategory", "Category")
    End Sub

    Public Sub occupation(ByVal g As Double)
        Fill("CboOccupation", "Occupation")
    End Sub

    Public Sub religion(ByVal g As Double)
        Fill("CboReligion", "Religion")
    End Sub

    Public Sub bloodgroup(ByVal g As Double)
        Fill("CboBloodGroup", "BloodGroup")
    End Sub

    Public Sub Member(ByVal g As Double)
        Fill("cbomember", "Member")
    End Sub
End Module
