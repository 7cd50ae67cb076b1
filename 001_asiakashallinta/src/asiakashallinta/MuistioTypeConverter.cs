using System;
using System.ComponentModel;
using System.Globalization;

namespace asiakashallinta
{
    /// <summary>
    /// Lets the notes grid show and edit a MuistionSolu as its text (Arvo).
    /// </summary>
    public class MuistioTypeConverter : TypeConverter
    {
        public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType)
        {
            return sourceType == typeof(string) || base.CanConvertFrom(context, sourceType);
        }

        public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
        {
            return destinationType == typeof(string) || base.CanConvertTo(context, destinationType);
        }

        public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
        {
            if (value is string)
            {
                MuistionSolu solu = new MuistionSolu();
                solu.Arvo = (string)value;
                solu.muokattu = true;
                return solu;
            }
            return base.ConvertFrom(context, culture, value);
        }

        public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
        {
            if (destinationType == typeof(string))
            {
                MuistionSolu solu = value as MuistionSolu;
                return solu == null ? "" : solu.Arvo;
            }
            return base.ConvertTo(context, culture, value, destinationType);
        }
    }
}
