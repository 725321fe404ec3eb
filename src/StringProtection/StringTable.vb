Namespace Global.StringProtection

    ''' <summary>
    ''' The table behind the project's hidden strings and flags. The table itself is not part of the
    ''' source, so each id stands for itself: GetString(N) gives the token "_N", stable and different
    ''' for each id, and usable as an XML name, a ribbon id, a resource key or a registry name. A
    ''' resource, ribbon control or file that must match a hidden string is named by its token.
    ''' </summary>
    Public NotInheritable Class StringTable

        Public Shared Function GetString(ByVal id As Integer) As String
            Return "_" & id.ToString()
        End Function

        ''' <summary>A feature flag of the table: every feature is on.</summary>
        Public Shared Function IsEnabled(ByVal id As Integer) As Boolean
            Return True
        End Function

        ''' <summary>A switch of the table: none is set.</summary>
        Public Shared Function IsSet(ByVal id As Integer) As Boolean
            Return False
        End Function

    End Class

End Namespace
