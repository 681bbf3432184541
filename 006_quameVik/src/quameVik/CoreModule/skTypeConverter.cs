#region Using directives
using System.ComponentModel;
using System;
using System.Drawing.Design;
using System.Drawing.Imaging;

#endregion
namespace quameVik.CoreModule
{
    /// <summary>
    /// T is not used by any member. Every override is fixed, so the converter behaves the same for
    /// every type argument.
    /// </summary>
    public class skTypeConverter<T> : TypeConverter
    {
        /// <summary>
        /// Returns whether this converter can convert an object of the given type to the type of this 
        /// converter, using the specified context.
        /// </summary>
        /// <param name="context">An System.ComponentModel.ITypeDescriptorContext that provides a 
        /// format context.</param>
        /// <param name="sourceType">A System.Type that represents the type you want to convert from.</param>
        public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType)
        {
            // Claims conversion from any source type, yet ConvertFrom always yields null. Property
            // grid edits through this converter therefore produce null.
            return true;
        }

        public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
        {
            // Claims conversion to any type, yet ConvertTo always returns null, so the grid shows
            // no text for the value.
            return true;
        }

        /// <summary>
        /// Converts the given value object to the specified type, using the specified context 
        /// and culture information.
        /// </summary>
        /// <param name="context">An System.ComponentModel.ITypeDescriptorContext that provides a 
        /// format context.</param>
        /// <param name="culture">A System.Globalization.CultureInfo. If null is passed, 
        /// the current culture is assumed.</param>
        /// <param name="value">The System.Object to convert.</param>
        /// <returns>An System.Object that represents the converted value.</returns>
        public override object ConvertFrom(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value)
        {
            return null;



        }

        public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType)
        {
            return null;



        }

        public override object CreateInstance(ITypeDescriptorContext context, System.Collections.IDictionary propertyValues)
        {


            // Always null. Because GetCreateInstanceSupported returns true, the designer calls
            // this after every child property edit and gets null back.
            return null;
        }

        public override bool GetCreateInstanceSupported(ITypeDescriptorContext context)
        {
            return true;
        }

        public override System.ComponentModel.PropertyDescriptorCollection GetProperties(ITypeDescriptorContext context, object value, Attribute[] attributes)
        {


            // Always null, so no child properties can be listed, even though
            // GetPropertiesSupported returns true.
            return null;

        }

        public override bool GetPropertiesSupported(ITypeDescriptorContext context)
        {
            return true;
        }
    }


}
