Imports System.Linq.Expressions

Namespace ReflectionTools
''' <summary>
''' Holds one compiled setter per supported primitive type for a single property. Only the delegate
''' whose type equals the property type (or the T of a Nullable(Of T) one) is built, plus
''' objectSetter; every other field stays Nothing.
''' </summary>
Public Class SetterMethod

    Private Delegate Sub SetPropertyValue(value As Object)


    Public int32Setter As Func(Of Object, Int32, Object)
    Public boolSetter As Func(Of Object, [Boolean], Object)
    Public byteSetter As Func(Of Object, [Byte], Object)
    Public sbyteSetter As Func(Of Object, [SByte], Object)
    Public charSetter As Func(Of Object, [Char], Object)
    Public decimalSetter As Func(Of Object, [Decimal], Object)
    Public doubleSetter As Func(Of Object, [Double], Object)
    Public singleSetter As Func(Of Object, [Single], Object)
    Public uInt32Setter As Func(Of Object, UInt32, Object)
    Public int64Setter As Func(Of Object, Int64, Object)
    Public uint64Setter As Func(Of Object, UInt64, Object)
    Public int16Setter As Func(Of Object, Int16, Object)
    Public uint16Setter As Func(Of Object, UInt16, Object)
    Public stringSetter As Func(Of Object, [String], Object)
    Public dateTimeSetter As Func(Of Object, [DateTime], Object)
    Public objectSetter As Func(Of Object, Object, Object)


    ''' <summary>
    ''' The property must have a public set accessor. GetSetMethod returns Nothing otherwise, and
    ''' building the matching setter then fails.
    ''' </summary>
    Public Sub New(ByVal info As Reflection.PropertyInfo)

        Me.int32Setter = GetValueSetter(Of Int32)(info)
        Me.boolSetter = GetValueSetter(Of [Boolean])(info)
        Me.byteSetter = GetValueSetter(Of [Byte])(info)
        Me.sbyteSetter = GetValueSetter(Of [SByte])(info)
        Me.charSetter = GetValueSetter(Of [Char])(info)
        Me.decimalSetter = GetValueSetter(Of [Decimal])(info)
        Me.doubleSetter = GetValueSetter(Of [Double])(info)
        Me.singleSetter = GetValueSetter(Of [Single])(info)
        Me.uInt32Setter = GetValueSetter(Of UInt32)(info)
        Me.int64Setter = GetValueSetter(Of Int64)(info)
        Me.uint64Setter = GetValueSetter(Of UInt64)(info)
        Me.int16Setter = GetValueSetter(Of Int16)(info)
        Me.uint16Setter = GetValueSetter(Of UInt16)(info)
        Me.stringSetter = GetValueSetter(Of [String])(info)
        Me.dateTimeSetter = GetValueSetter(Of [DateTime])(info)
        Me.objectSetter = GetValueSetter(Of Object)(info)

    End Sub

    ''' <summary>
    ''' Only UnDefinedObject properties are accepted here, and they are set through reflection
    ''' rather than a compiled delegate. Any other QuickType throws ArgumentException.
    ''' </summary>
    Public Sub SetValue(reflectiveProperty__1 As ReflectiveProperty, parentObject As Object, value As Object)
        Select Case reflectiveProperty__1.type
            Case ReflectiveProperty.QuickType.UnDefinedObject
                reflectiveProperty__1.info.SetValue(parentObject, value, Nothing)
            Case Else
                Throw New ArgumentException()
        End Select
    End Sub


    ''' <summary>
    ''' The QuickType must match the property's declared type, or the chosen delegate is Nothing and
    ''' the call fails. Parse uses the current culture and throws FormatException or
    ''' OverflowException on bad text. The first matching branch wins.
    ''' </summary>
    Public Sub SetValue(type As ReflectiveProperty.QuickType, parentObject As Object, value As String)
        If type = ReflectiveProperty.QuickType.Boolean Then
            Me.boolSetter(parentObject, Boolean.Parse(value))
        ElseIf type = ReflectiveProperty.QuickType.Int32 Then
            Me.int32Setter(parentObject, Int32.Parse(value))
        ElseIf type = ReflectiveProperty.QuickType.Boolean Then
            Me.boolSetter(parentObject, [Boolean].Parse(value))
        ElseIf type = ReflectiveProperty.QuickType.[Byte] Then
            Me.byteSetter(parentObject, [Byte].Parse(value))
        ElseIf type = ReflectiveProperty.QuickType.[SByte] Then
            Me.sbyteSetter(parentObject, [SByte].Parse(value))
        ElseIf type = ReflectiveProperty.QuickType.[Char] Then
            Me.charSetter(parentObject, [Char].Parse(value))
        ElseIf type = ReflectiveProperty.QuickType.[Decimal] Then
            Me.decimalSetter(parentObject, [Decimal].Parse(value))
        ElseIf type = ReflectiveProperty.QuickType.[Double] Then
            Me.doubleSetter(parentObject, [Double].Parse(value))
        ElseIf type = ReflectiveProperty.QuickType.[Single] Then
            Me.singleSetter(parentObject, [Single].Parse(value))
        ElseIf type = ReflectiveProperty.QuickType.UInt32 Then
            Me.uInt32Setter(parentObject, UInt32.Parse(value))
        ElseIf type = ReflectiveProperty.QuickType.Int64 Then
            Me.int64Setter(parentObject, Int64.Parse(value))
        ElseIf type = ReflectiveProperty.QuickType.UInt64 Then
            Me.uint64Setter(parentObject, UInt64.Parse(value))
        ElseIf type = ReflectiveProperty.QuickType.Int16 Then
            Me.int16Setter(parentObject, Int16.Parse(value))
        ElseIf type = ReflectiveProperty.QuickType.UInt16 Then
            Me.uint16Setter(parentObject, UInt16.Parse(value))
        ElseIf type = ReflectiveProperty.QuickType.[String] Then
            Me.stringSetter(parentObject, value)
        ElseIf type = ReflectiveProperty.QuickType.[DateTime] Then
            Me.dateTimeSetter(parentObject, [DateTime].Parse(value))
        ElseIf type = ReflectiveProperty.QuickType.UnDefinedObject Then
            ' The string is cast to the property type inside the compiled delegate, so this only
            ' succeeds when that type accepts a String instance.
            Me.objectSetter(parentObject, value)
        Else
            Throw New NotImplementedException()

        End If
    End Sub


    ''' <summary>
    ''' Compiles a typed Action(instance, value) from an expression tree so repeated sets avoid
    ''' reflection. The Action is wrapped in a Func returning Nothing so every setter field shares
    ''' one shape. Returns Nothing when T is neither the property type, the T of a nullable one, nor
    ''' Object.
    ''' </summary>
    Private Shared Function GetValueSetter(Of T)(ByVal info As Reflection.PropertyInfo) As Func(Of Object, T, Object)
        ' Check if the value type matches; a Nullable(Of T) property takes a T too
        If GetType(T) Is info.PropertyType OrElse GetType(T) Is Nullable.GetUnderlyingType(info.PropertyType) OrElse GetType(T) Is GetType(Object) Then
            Dim m As System.Reflection.MethodInfo = info.GetSetMethod

            Dim methodParams As System.Linq.Expressions.ParameterExpression = System.Linq.Expressions.Expression.Parameter(GetType(Object), "instance")
            Dim parameterParams As System.Linq.Expressions.ParameterExpression = System.Linq.Expressions.Expression.Parameter(GetType(T), "parameters")
            Dim params As System.Reflection.ParameterInfo() = m.GetParameters()
            Dim parameterExpressions As New System.Collections.Generic.List(Of System.Linq.Expressions.Expression)
            ' For T = Object, the value is converted to the setter's parameter type at call time.
            ' This unboxes value types and casts reference types, throwing InvalidCastException on
            ' a mismatch. A T for a Nullable(Of T) parameter is wrapped the same way.
            If GetType(T) IsNot params(0).ParameterType Then
                parameterExpressions.Add(System.Linq.Expressions.Expression.Convert(parameterParams, params(0).ParameterType))
            Else

                parameterExpressions.Add(parameterParams)

            End If

            ' For a static setter no instance is passed, and the instance argument is ignored.
            Dim instanceCast As UnaryExpression = If(m.IsStatic, Nothing, System.Linq.Expressions.Expression.Convert(methodParams, m.ReflectedType))
            Dim [call] As MethodCallExpression = System.Linq.Expressions.Expression.[Call](instanceCast, m, parameterExpressions)
            Dim e As Expression(Of System.Action(Of Object, T)) = System.Linq.Expressions.Expression.Lambda(Of System.Action(Of Object, T))([call], methodParams, parameterParams)
            Dim func As Action(Of Object, T) = e.Compile
            Return Function(instance, parameters)
                       func(instance, parameters)
                       Return Nothing
                   End Function
        End If

        Return Nothing
    End Function


End Class
End Namespace
