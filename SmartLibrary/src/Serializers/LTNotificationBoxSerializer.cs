using System;
using System.ComponentModel.Design.Serialization;
using SmartLibrary.Objects;

using System.CodeDom;

namespace SmartLibrary.Serializers
{
  /// <summary>
  /// Same pattern as LTButtonExtenderSerializer, applied to LTNotificationBox.
  /// </summary>
  class LTNotificationBoxSerializer : CodeDomSerializer
  {
    /// <summary>
    /// Delegates to the base type's serializer to avoid recursing into this one.
    /// </summary>
    public override object Serialize(IDesignerSerializationManager manager, object value)
    {
      // get the original serializer for this type for normal serialization
      CodeDomSerializer baseSerializer = (CodeDomSerializer)manager.GetSerializer(typeof(LTNotificationBox).BaseType, typeof(CodeDomSerializer));

      // use the base serializer for the normal serialization
      object codeObject = baseSerializer.Serialize(manager, value);


      // add our custom serialization code to the baseclass serialization code
      if (codeObject is CodeStatementCollection)
      {
        // Non-collection results skip stamping and pass through unchanged.
        CodeStatementCollection statements = (CodeStatementCollection)codeObject;

        // Stamp includes today's long date, so regenerated code changes on each save.
        CodeCommentStatement comment = new CodeCommentStatement("SmartLibrary 0.2 BETA (www.vendor.example) : LTNotificationBox : " + DateTime.Now.ToLongDateString());

        // Placed first so the stamp heads the component's generated block.
        statements.Insert(0, comment);
      }

      return codeObject;
    }


    //This function is used by the designer to convert the previous serialized object into the designer defined object and property values.
    public override object Deserialize(IDesignerSerializationManager manager, object codeDomObject)
    {
      // get the regular serializer
      CodeDomSerializer baseSerializer = (CodeDomSerializer)manager.GetSerializer(typeof(LTNotificationBox).BaseType, typeof(CodeDomSerializer));

      // do the normal deserialization
      return baseSerializer.Deserialize(manager, codeDomObject);
    }
  }
}
