' Stand-in for the host: the sign-in and rights service (namespace ISH.BLL.LROOE). The signed-in user
' and the rights it hands out come from the stand-in's settings: shared properties whose defaults are
' read from environment variables (ISH_USER_ID, ISH_USER_NAME, ISH_ALLOW_READ, ISH_ALLOW_WRITE,
' ISH_GROUP_LEVEL). Tests set the same properties.
Namespace ISH.BLL.LROOE

    Public Class LROOEUser
        Public Property ID As Integer
        Public Property Name As String

        Public Sub New(id As Integer, name As String)
            Me.ID = id
            Me.Name = name
        End Sub
    End Class

    Public Class LROOESecurityPolicy
        Public Property AllowRead As Boolean
        Public Property AllowWrite As Boolean
        Public Property GroupLevel As Integer

        Public Sub New(allowRead As Boolean, allowWrite As Boolean, groupLevel As Integer)
            Me.AllowRead = allowRead
            Me.AllowWrite = allowWrite
            Me.GroupLevel = groupLevel
        End Sub
    End Class

    Public Class LROOESecurityProvider

        ''' <summary>The signed-in user (Nothing = nobody signed in).</summary>
        Public Shared Property CurrentUser As LROOEUser = New LROOEUser(CInt(Env("ISH_USER_ID", "1")), Env("ISH_USER_NAME", "demo"))

        ''' <summary>Rights of every policy handed out, unless PolicyOverrides holds one for the name.</summary>
        Public Shared Property AllowRead As Boolean = CBool(Env("ISH_ALLOW_READ", "True"))
        Public Shared Property AllowWrite As Boolean = CBool(Env("ISH_ALLOW_WRITE", "True"))
        ''' <summary>Lower is more: the plug-in allows its import only up to level 100.</summary>
        Public Shared Property GroupLevel As Integer = CInt(Env("ISH_GROUP_LEVEL", "100"))

        ''' <summary>Policies for single provided names ("Parkplatzmanagement_Bestand") or for a name and a
        ''' property ("Parkplatzmanagement_Bestand|100001", the first 6 characters of the project id).</summary>
        Public Shared ReadOnly Property PolicyOverrides As New Dictionary(Of String, LROOESecurityPolicy)

        ''' <summary>Back to the environment's settings, no overrides.</summary>
        Public Shared Sub Reset()
            CurrentUser = New LROOEUser(CInt(Env("ISH_USER_ID", "1")), Env("ISH_USER_NAME", "demo"))
            AllowRead = CBool(Env("ISH_ALLOW_READ", "True"))
            AllowWrite = CBool(Env("ISH_ALLOW_WRITE", "True"))
            GroupLevel = CInt(Env("ISH_GROUP_LEVEL", "100"))
            PolicyOverrides.Clear()
        End Sub

        Public Shared Function GetInheritedSecPolicy(providedName As String) As LROOESecurityPolicy
            Return GetInheritedSecPolicyProjectDependend(providedName, "")
        End Function

        Public Shared Function GetInheritedSecPolicyProjectDependend(providedName As String, projectId As String) As LROOESecurityPolicy
            Dim p As LROOESecurityPolicy = Nothing
            Dim lieg As String = If(projectId, "")
            If lieg.Length > 6 Then lieg = lieg.Substring(0, 6)
            If Not (lieg <> "" AndAlso PolicyOverrides.TryGetValue(providedName & "|" & lieg, p)) Then PolicyOverrides.TryGetValue(providedName, p)
            If p Is Nothing Then p = New LROOESecurityPolicy(AllowRead, AllowWrite, GroupLevel)
            Return New LROOESecurityPolicy(p.AllowRead, p.AllowWrite, p.GroupLevel)
        End Function

        Private Shared Function Env(name As String, defaultValue As String) As String
            Dim s As String = Environment.GetEnvironmentVariable(name)
            If String.IsNullOrEmpty(s) Then Return defaultValue
            Return s
        End Function

    End Class

End Namespace
