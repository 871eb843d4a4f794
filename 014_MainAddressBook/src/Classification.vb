''' <summary>
''' The static members that the list reaches by name through Run_FunctionStaticFromPlugin
''' ("Classification\GesFineClassification.dll", class Classification; AddressBookForm2.GridActions): the holder whose contacts
''' are added and deleted, the holder ticked in the holder selector, and the refresh of his third parties' list. In
''' the global namespace, so that the class name the callers give finds it before the library's structure Classification.
''' </summary>
Namespace Global
    Public NotInheritable Class Classification

        ''' <summary>The holder of the new contact (Address.IdHolder, key of its texts); 0 when none is ticked.</summary>
        Public Shared Function GetIdClassificationForAddressDB() As Integer
            Return GesFineBdd.BddMod.Get_IdHolderChecked()
        End Function

        ''' <summary>The third parties' list is read again (Get_ThirdPartyList's bRefresh) after a deletion.</summary>
        Public Shared Function GetTypeOfUseForAddressDB() As Boolean
            Return True
        End Function

    End Class
End Namespace
