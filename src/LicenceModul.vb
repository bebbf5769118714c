''' <summary>
''' NovaLicence starts a record with both the hardware and domain fingerprints, level None, one PC
''' and no logins or tags. GetPriceById returns the price of the first entry with the given id, or 0
''' for a null list or no match.
''' </summary>
Public Module LicenceModul
    
    Public Function NovaLicence() As Licence
        
        Dim faktura As Licence  = New Licence With {
            .id_computer = GetFingerprint(),
            .id_domain = GetDomainFingerprint(),
            .ko = Licence.LicenceList.None,
            .EndFree = True,
            .max_pc = 1,
            .max_login = 0,
            .max_tag = 0
        }
        
        Return  faktura
    End Function
    Public function GetPriceById(list As List(Of PriceList), id as integer) as decimal
        If list is nothing then return 0
        
        Dim vysledek = list.FirstOrDefault(Function(x) x.id = id)
        If vysledek Is Nothing Then Return 0
        Return vysledek.price
    End Function
End Module
