' The tests share the drivers' Shared state and the forms' default instances: run them one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
' Each test ends with the main window closed, so the next one starts it afresh (its Form_Load runs),
' and with what it leaves behind reset (UserRun.CloseMain).
<Assembly: CloseMainWindowAfterTest>

<AttributeUsage(AttributeTargets.Assembly)>
Public Class CloseMainWindowAfterTest
    Inherits Xunit.Sdk.BeforeAfterTestAttribute
    Public Overrides Sub After(methodUnderTest As Reflection.MethodInfo)
        UserRun.CloseMain()
    End Sub
End Class
