''' <summary>
''' Holds nine shared Hashtable fields that any code in the assembly can reach. None of them is
''' created here, so each stays Nothing until other code assigns it.
''' </summary>
Friend Class CacheTables
    Friend Shared LookupCache1 As System.Collections.Hashtable
    Friend Shared LookupCache2 As System.Collections.Hashtable
    Friend Shared LookupCache3 As System.Collections.Hashtable
    Friend Shared LookupCache4 As System.Collections.Hashtable
    Friend Shared LookupCache5 As System.Collections.Hashtable
    Friend Shared LookupCache6 As System.Collections.Hashtable
    Friend Shared LookupCache7 As System.Collections.Hashtable
    Friend Shared LookupCache8 As System.Collections.Hashtable
    Friend Shared LookupCache9 As System.Collections.Hashtable
End Class 'CacheTables
