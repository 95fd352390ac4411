Imports Microsoft.Win32

''' <summary>
''' Registration keeps its data under HKCU\Software\product (under Mono in ~/.mono/registry). Each
''' test uses a product number of its own and removes its key afterwards.
''' </summary>
Public Class RegistrationTests
    Implements IDisposable

    Private ReadOnly Product As Integer = 900000000 + New Random().Next(1, 99999999)

    Private ReadOnly Property KeyPath As String
        Get
            Return "HKEY_CURRENT_USER\Software\" & Product
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        Registry.CurrentUser.DeleteSubKeyTree("Software\" & Product, False)
    End Sub

    <Fact>
    Public Sub UnregisteredAtFirstThenExpiredAfter30Days()
        Dim reg As New Registration(Product)
        Assert.Equal(Registration.States.Unregistered, reg.GetState)
        ' The first check stores today as the start date.
        Assert.Equal(Today.Ticks.ToString, CStr(Registry.GetValue(KeyPath, "D", "")))

        Registry.SetValue(KeyPath, "D", Today.AddDays(-30).Ticks.ToString)
        Assert.Equal(Registration.States.Unregistered, reg.GetState)
        Registry.SetValue(KeyPath, "D", Today.AddDays(-31).Ticks.ToString)
        Assert.Equal(Registration.States.Expired, reg.GetState)
    End Sub

    <Fact>
    Public Sub MadeUpKeyIsRefused()
        Dim reg As New Registration(Product)
        Registry.SetValue(KeyPath, "D", Today.AddDays(-40).Ticks.ToString)
        reg.Name = "Jane Doe"
        reg.Key = "PAHEB-CDI1J-KS7S8-BXG21"
        Assert.Equal(Registration.States.Expired, reg.GetState)
    End Sub

End Class
