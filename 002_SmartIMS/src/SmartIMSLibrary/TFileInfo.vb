Option Strict On
Option Explicit On

Imports RemObjects.SDK
Imports RemObjects.SDK.Types
Imports RemObjects.SDK.Server
Imports System.Reflection

Imports Microsoft.VisualBasic

Namespace SmartIMSLibrary
''' <summary>
''' Serializable record describing a file by name, size and type name; the activator class below
''' lets the SDK create instances when deserializing.
''' </summary>
<Serializable(), Remotable(ActivatorClass:=GetType(TFileInfo_Activator))>
<Obfuscation(Exclude:=True)>
Public Class TFileInfo
	Inherits ComplexType
	
	Private ___FileName As String
	Private ___Size As Integer
	Private ___TypeName As String
	
	''' <summary>
	''' FileName and TypeName are streamed as ANSI strings, unlike the wide strings TUserInfo uses.
	''' </summary>
	<StreamAs(StreamingFormat.AnsiString)>
	Public Overridable Property FileName As String
		Get
			Return ___FileName
		End Get
		Set(value As String)
			___FileName = value
			' Each setter raises a property-change notification through ComplexType after storing
			' the value.
			MyBase.TriggerPropertyChanged("FileName")
		End Set
	End Property
	
	Public Overridable Property Size As Integer
		Get
			Return ___Size
		End Get
		Set(value As Integer)
			___Size = value
			MyBase.TriggerPropertyChanged("Size")
		End Set
	End Property
	
	<StreamAs(StreamingFormat.AnsiString)>
	Public Overridable Property TypeName As String
		Get
			Return ___TypeName
		End Get
		Set(value As String)
			___TypeName = value
			MyBase.TriggerPropertyChanged("TypeName")
		End Set
	End Property
	
	''' <summary>
	''' Both branches read FileName, Size and TypeName in the same order, matching WriteComplex; a
	''' change to either method's order must be mirrored in the other.
	''' </summary>
	Public Overrides Sub ReadComplex(serializer As Serializer)
		Dim __strictOrder as Boolean = serializer.RecordStrictOrder
		If (__strictOrder) Then
			FileName = serializer.ReadAnsiString("FileName")
			Size = serializer.ReadInt32("Size")
			TypeName = serializer.ReadAnsiString("TypeName")
		Else 
			FileName = serializer.ReadAnsiString("FileName")
			Size = serializer.ReadInt32("Size")
			TypeName = serializer.ReadAnsiString("TypeName")
		End If
		
	End Sub
	
	''' <summary>
	''' Writes the three fields in the order ReadComplex expects, whatever the serializer's
	''' strict-order setting.
	''' </summary>
	Public Overrides Sub WriteComplex(serializer As Serializer)
		Dim __strictOrder as Boolean = serializer.RecordStrictOrder
		If (__strictOrder) Then
			serializer.WriteAnsiString("FileName", FileName)
			serializer.WriteInt32("Size", Size)
			serializer.WriteAnsiString("TypeName", TypeName)
		Else 
			serializer.WriteAnsiString("FileName", FileName)
			serializer.WriteInt32("Size", Size)
			serializer.WriteAnsiString("TypeName", TypeName)
		End If
		
	End Sub
	
End Class

<Obfuscation(Exclude:=True, ApplyToMembers:=False)>
Public Class TFileInfo_Activator
	Implements ITypeActivator
	
	''' <summary>
	''' Called by the SDK to get an empty TFileInfo, which ReadComplex then fills.
	''' </summary>
	Public Function CreateInstance() As Object Implements ITypeActivator.CreateInstance
		Return New TFileInfo()
	End Function

	
End Class
End Namespace
