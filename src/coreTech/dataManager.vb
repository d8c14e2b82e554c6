Namespace Global.coreTech

    ''' <summary>El acceso a los datos de la empresa (base de loanDocuments): da copias de sus TableAdapters.</summary>
    Public Class dataManager

        ''' <summary>Una copia de los TableAdapters para un contrato o un formulario.</summary>
        Public Function coreDataCopy() As CoreDB.coreData
            Return New CoreDB.coreData
        End Function

    End Class

End Namespace
