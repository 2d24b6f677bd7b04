using System;
using System.ComponentModel.Design.Serialization;
using SmartLibrary.Interfaces;

using System.CodeDom;


namespace SmartLibrary.Serializers
{
  /// <summary>
  /// Designer serializer that delegates to the serializer of LTButtonExtender's base type and then
  /// stamps a comment into the generated code.
  /// </summary>
  class LTButtonExtenderSerializer : CodeDomSerializer
  {
    /// <summary>
    /// Asking for the base type's serializer avoids resolving back to this serializer and
    /// recursing.
    /// </summary>
    public override object Serialize(IDesignerSerializationManager manager, object value)
    {
      // get the original serializer for this type for normal serialization
      CodeDomSerializer baseSerializer = (CodeDomSerializer)manager.GetSerializer(typeof(LTButtonExtender).BaseType, typeof(CodeDomSerializer));

      // use the base serializer for the normal serialization
      object codeObject = baseSerializer.Serialize(manager, value);


      // add our custom serialization code to the baseclass serialization code
      if (codeObject is CodeStatementCollection)
      {
        // Only statement collections get the stamp; any other result from the base serializer is
        // returned untouched.
        CodeStatementCollection statements = (CodeStatementCollection)codeObject;

        // The date comes from DateTime.Now, so every designer save rewrites this line with the
        // current date.
        CodeCommentStatement comment = new CodeCommentStatement("SmartLibrary 0.2 BETA (www.vendor.example) : LTButtonExtender : " + DateTime.Now.ToLongDateString());

        // Inserted at index 0 so the comment precedes all generated statements for the component.
        statements.Insert(0, comment);
      }

      return codeObject;
    }


    //This function is used by the designer to convert the previous serialized object into the designer defined object and property values.
    public override object Deserialize(IDesignerSerializationManager manager, object codeDomObject)
    {
      // get the regular serializer
      CodeDomSerializer baseSerializer = (CodeDomSerializer)manager.GetSerializer(typeof(LTButtonExtender).BaseType, typeof(CodeDomSerializer));

      // do the normal deserialization
      return baseSerializer.Deserialize(manager, codeDomObject);
    }

  }
}
