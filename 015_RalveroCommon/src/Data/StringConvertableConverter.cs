/*
 * A TypeConverter that builds IStringConvertable objects from strings: the constructor records the
 * concrete type, and ConvertFrom creates an instance of it and lets FromString fill it in.
 */
using System;
using System.Linq;
using System.ComponentModel;
using System.Globalization;


namespace Ralvero.Common.Data
{
    /// <summary>^Rq^܂B</summary>
    public class StringConvertableConverter<TStringConvertable> : TypeConverter where TStringConvertable : IStringConvertable, new()
    {
        Type TargetType
        {
            get;
        }

        /// <summary>_Rq^܂B</summary>
        public StringConvertableConverter(Type type)
        {
            if(type == null) { throw new ArgumentNullException(nameof(type)); }

            // Only types that implement IStringConvertable are accepted, so the instance created
            // below survives the as cast.
            if(!type.GetInterfaces().Contains(typeof(IStringConvertable))) { throw Exceptions.ArgumentInvalid(nameof(type)); }

            TargetType = type;
        }

        public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType)
        {
            if(sourceType == typeof(string))
            {
                return true;
            }

            return base.CanConvertFrom(context, sourceType);
        }

        public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
        {
            if(value is string str)
            {
                // The instance is of TargetType, not TStringConvertable, and CreateInstance needs
                // a public parameterless constructor on it.
                var stringConvertable = Activator.CreateInstance(TargetType) as IStringConvertable;
                stringConvertable.FromString(str);
                return stringConvertable;
            }

            if(value is null)
            {
                // A null value yields a fresh TStringConvertable without calling FromString; other
                // source types go to the base TypeConverter, which throws NotSupportedException
                // when it cannot convert.
                return new TStringConvertable();
            }

            return base.ConvertFrom(context, culture, value);
        }
    }
}
