Option Explicit On
Imports Microsoft.VisualBasic

Namespace Utility.INI

    ''' <summary>
    ''' Values start at 1, so a default HiveConstants of 0 matches no member.
    ''' </summary>
    Public Enum HiveConstants As Integer
        CurrentUser = 1
        LocalMachine = 2
        ' Names other parts use for the same hives.
        HKEY_CURRENT_USER = CurrentUser
        HKEY_LOCAL_MACHINE = LocalMachine
        Local = LocalMachine
    End Enum

End Namespace
