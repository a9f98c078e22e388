''' <summary>
''' One row of the password expiration reports. The grid makes its columns from these properties.
''' </summary>
Public Class Report_Users_PasswordExpirationTime

    ''' <summary>
    ''' The exports' header row is expected to list these properties in this order, each name split
    ''' before inner capitals (Name, Given Name, through Distinguished Name), so reordering or
    ''' renaming them changes the CSV, XLS and PDF layouts that ExportTests checks.
    ''' </summary>
    Public ReadOnly Property Name As String
    Public ReadOnly Property GivenName As String
    Public ReadOnly Property Initials As String
    Public ReadOnly Property Surname As String
    Public ReadOnly Property Description As String
    Public ReadOnly Property PasswordExpirationTime As Date
    Public ReadOnly Property OU As String
    Public ReadOnly Property DistinguishedName As String

    Public Sub New(name As String, givenName As String, initials As String, surname As String, description As String,
                   passwordExpirationTime As Date, ou As String, distinguishedName As String)
        Me.Name = name
        Me.GivenName = givenName
        Me.Initials = initials
        Me.Surname = surname
        Me.Description = description
        Me.PasswordExpirationTime = passwordExpirationTime
        Me.OU = ou
        Me.DistinguishedName = distinguishedName
    End Sub
End Class
