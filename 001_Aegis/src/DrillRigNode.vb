' A project-tree node for a drill rig that offers a fixed set of context actions. The command
' strings are read from the UI resources once, by the shared constructor, and each one serves as
' both the first and the second argument of its action. Actions rebuilds its list on every read,
' so whether the editing actions are available follows the current read-only setting. The node's
' reference object is the DrillRig that was handed to the base constructor.
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports ProjectTree.NodeClass

Partial Public Class DrillRigNode
     Inherits ProjectTree.NodeClass.DrillRigTreeNode
     Implements ProjectTree.NodeClass.ISupportsActions


     ''' <summary>
     ''' May be Nothing, and AllowEdit then reads False.
     ''' </summary>
     Private _global_settings As GlobalSettings

     Public Sub New(ByVal prefix As String, ByVal drill_rig As UUBase.Common.Core.DrillRig, ByVal globalSettings As GlobalSettings)
        MyBase.New(prefix, drill_rig)
        _global_settings = globalSettings
     End Sub

     ''' <summary>
     ''' Because each string is both the first and the second Action argument, whatever matches a
     ''' chosen action against these fields compares resource text, not a fixed key.
     ''' </summary>
     Public Shared ReadOnly VIEW_PROPERTIES_COMMAND As String
     Public Shared ReadOnly ADD_TO_DATABASE_COMMAND As String
     Public Shared ReadOnly VIEW_ROTATION_CONVENTION_COMMAND As String
     Public Shared ReadOnly VIEW_DUMP_CONVENTION_COMMAND As String
     Public Shared ReadOnly BIT_DIAMETERS_COMMAND As String

     ''' <summary>
     ''' A shared constructor runs once, before the type is first used, so these fields keep the
     ''' resource text loaded at that moment.
     ''' </summary>
     Shared Sub New()
        VIEW_PROPERTIES_COMMAND = My.Resources.UI_Strings.str_Drill_Properties
        ADD_TO_DATABASE_COMMAND = My.Resources.UI_Strings.str_Add_to_Database
        VIEW_ROTATION_CONVENTION_COMMAND = My.Resources.UI_Strings.str_View_Rotation_Convention
        VIEW_DUMP_CONVENTION_COMMAND = My.Resources.UI_Strings.str_View_Dump_Convention
        BIT_DIAMETERS_COMMAND = My.Resources.UI_Strings.str_Bit_Diameters
     End Sub
     Public ReadOnly Property Actions As System.Collections.Generic.IEnumerable(Of ISupportsActions.Action) Implements ISupportsActions.Actions
        Get
           ' A new list is built on each read. Add to Database and Bit Diameters pass AllowEdit
           ' where the other actions pass True, and they grey their icons through GetMenuImage
           ' with the same flag. Bit Diameters passes Nothing as its bitmap, and the two
           ' convention views share the Help group with it.
           Return New List(Of ISupportsActions.Action) From {
                          New ISupportsActions.Action(ADD_TO_DATABASE_COMMAND, ADD_TO_DATABASE_COMMAND,
                                                     False, My.Resources.drill_database_add_16x16.GetMenuImage(AllowEdit), AllowEdit, False),
                               New ISupportsActions.Action(VIEW_ROTATION_CONVENTION_COMMAND, VIEW_ROTATION_CONVENTION_COMMAND,
                                                         False, My.Resources.rotation_convention_16x16, True, False) With {.GroupName = My.Resources.UI_Strings.str_Help},
                               New ISupportsActions.Action(VIEW_DUMP_CONVENTION_COMMAND, VIEW_DUMP_CONVENTION_COMMAND,
                                                             False, My.Resources.dump_convention2_16x16, True, False) With {.GroupName = My.Resources.UI_Strings.str_Help},
                            New ISupportsActions.Action(BIT_DIAMETERS_COMMAND, BIT_DIAMETERS_COMMAND,
                                                     False, BitmapExtensions.GetMenuImage(Nothing, AllowEdit), AllowEdit, False) With {.GroupName = My.Resources.UI_Strings.str_Help},
                                New ISupportsActions.Action(VIEW_PROPERTIES_COMMAND, VIEW_PROPERTIES_COMMAND,
                                                         False, My.Resources.info_16x16, True, False)
                                                         }
        End Get
     End Property


     ''' <summary>
     ''' Returns the DrillRig that the constructor passed to MyBase.New.
     ''' </summary>
     Public Overrides ReadOnly Property ReferenceObject As Object
        Get
           Return DrillRig
        End Get
     End Property

     ''' <summary>
     ''' This is the same rule CommentsNode uses for AllowDelete: settings must be present and not
     ''' in read-only mode.
     ''' </summary>
     Private ReadOnly Property AllowEdit() As Boolean
        Get
           Return (_global_settings IsNot Nothing) AndAlso (Not _global_settings.ReadOnlyMode)
        End Get
     End Property


  End Class
