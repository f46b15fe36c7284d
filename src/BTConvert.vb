' Overlays a UInt32 on four bytes at offsets 0 to 3, so its bytes can be read or set singly.
Imports System.Runtime.InteropServices

Public Class BTConvert
    <StructLayout(LayoutKind.Explicit)>
    Public Structure convUInt32
        <FieldOffset(0)> Public i As UInt32
        <FieldOffset(0)> Public b0 As Byte
        <FieldOffset(1)> Public b1 As Byte
        <FieldOffset(2)> Public b2 As Byte
        <FieldOffset(3)> Public b3 As Byte
    End Structure
End Class
