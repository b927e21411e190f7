' Stand-in for WMI's System.Management, which Mono doesn't implement: only the members that
' Class1 calls. The class Win32_Processor has one instance whose ProcessorId is read from this
' machine's /proc/cpuinfo, built as Windows builds it from CPUID leaf 1: EDX (the feature flags)
' then EAX (the signature), 16 hex digits.
Imports System.Collections.Generic
Imports System.IO

Public Class ManagementClass
    Private ReadOnly path As String

    Public Sub New(ByVal path As String)
        Me.path = path
    End Sub

    Public Function GetInstances() As ManagementObjectCollection
        If path <> "Win32_Processor" Then Throw New NotSupportedException(path)
        Dim instances As New ManagementObjectCollection
        instances.Add(New ManagementObject(ProcessorId()))
        Return instances
    End Function

    Private Shared Function ProcessorId() As String
        Dim edx_flags() As String = Split("fpu vme de pse tsc msr pae mce cx8 apic - sep mtrr pge mca cmov pat pse36 pn clflush - dts acpi mmx fxsr sse sse2 ss ht tm ia64 pbe")
        Dim info As New Dictionary(Of String, String)
        For Each line As String In File.ReadAllLines("/proc/cpuinfo")
            If line.Trim() = "" Then Exit For
            Dim kv() As String = line.Split(New Char() {":"c}, 2)
            If kv.Length = 2 Then info(kv(0).Trim()) = kv(1).Trim()
        Next
        Dim family As Integer = CInt(info("cpu family")), model As Integer = CInt(info("model"))
        Dim eax As Integer = CInt(info("stepping")) Or (model And &HF) << 4 Or (model >> 4) << 16
        eax = eax Or If(family >= 15, 15 << 8 Or (family - 15) << 20, family << 8)
        Dim edx As UInteger = 0
        Dim flags() As String = Split(info("flags"))
        For bit As Integer = 0 To 31
            If Array.IndexOf(flags, edx_flags(bit)) >= 0 Then edx = edx Or (1UI << bit)
        Next
        Return edx.ToString("X8") & eax.ToString("X8")
    End Function
End Class

Public Class ManagementObjectCollection
    Inherits List(Of ManagementObject)
End Class

Public Class ManagementObject
    Private ReadOnly processor_id As String

    Friend Sub New(ByVal processor_id As String)
        Me.processor_id = processor_id
    End Sub

    Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
        Get
            If propertyName <> "ProcessorId" Then Throw New NotSupportedException(propertyName)
            Return processor_id
        End Get
    End Property
End Class
