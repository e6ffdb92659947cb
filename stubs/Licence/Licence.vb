' Stand-in for the licence component and the vendor's licence server that the programs create by
' name ("pbcode.code", "pbcode.reg", "pbcode.websales", "powerbi.code"). It makes no key, decodes
' no registration code into a licence, and every call to the licence server is refused, so the
' programs run unregistered and every limit in their code stays in force.
Imports System.Net.NetworkInformation

Namespace pbcode

    ' The licence codec: local machine facts are real, keys and licences are never produced.
    Public Class code
        Public Function decode(kind As Integer, text As String) As String
            Return ""
        End Function

        Public Function KeyGeN() As String
            Return ""
        End Function

        Public Function KeyGeN1() As String
            Return ""
        End Function

        Public Function GetMACAddress() As String
            For Each nic In NetworkInterface.GetAllNetworkInterfaces()
                If nic.NetworkInterfaceType <> NetworkInterfaceType.Loopback Then
                    Dim mac = nic.GetPhysicalAddress().ToString()
                    If mac <> "" Then Return mac
                End If
            Next
            Return ""
        End Function

        Public Function GetMACAddress_old() As String
            Return GetMACAddress()
        End Function
    End Class

    ' The local registration store and machine checks.
    Public Class reg
        ' There is no local registration to remove.
        Public Function delregist() As Integer
            Return 0
        End Function

        ' 1 when SQL Server 2008 serves this machine: the SQL Server stand-in plays that version.
        Public Function sqlcheck2008() As Integer
            Return 1
        End Function

        Public Function sqlcheck2008r2() As Integer
            Return 0
        End Function

        Public ReadOnly Property getdomainname As String
            Get
                Return Environment.MachineName
            End Get
        End Property

        ' Registering the dashboard needs the vendor's component: refused (non-zero).
        Public Function setxmlfile(connstr As String) As Integer
            Return 1
        End Function

        Public Function getcpuidxml() As String
            Return ""
        End Function
    End Class

    ' The vendor's licence server: every call is refused with its error text.
    Public Class websales
        Private Const Refused As String = "发生错误：licence server unavailable"

        Public Function getregcode1(prodno As Object) As String
            Return Refused
        End Function

        Public Function updatereg(regcode As Object, conn As Object) As String
            Return Refused
        End Function

        Public Function downloadfile(conn As Object, regdate As Object) As String
            Return Refused
        End Function

        Public Function sendlog(name As Object, email As Object, content As Object, log As Object, prodno As Object, attach As Object, kind As Object) As String
            Return Refused
        End Function

        Public Function regsuccess(custid As Object) As String
            Return Refused
        End Function

        Public Function sendmail(name As Object, email As Object, content As Object, receiver As Object, attach As Object) As String
            Return Refused
        End Function
    End Class
End Namespace

Namespace powerbi
    ' Created by the user forms but never called.
    Public Class code
    End Class
End Namespace
