/*
 * Declares two metadata attributes and enum description helpers. AuthorInfoAttribute stores six
 * strings through plain get/set properties, and EnumDescriptionAttribute stores one read-only
 * text. GetDescription uses reflection to find the field behind an enum value and returns that
 * field's EnumDescriptionAttribute text. The generic overload skips attributes and returns a
 * member name looked up in another enum type.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;

namespace App.Extensions
{
    /// <summary>
    /// AllowMultiple lets one element carry several of these attributes. Inherited lets a lookup
    /// that asks for inherited attributes find them on derived classes and overriding members.
    /// </summary>
    [AttributeUsage(AttributeTargets.All, Inherited = true, AllowMultiple = true)]
    internal sealed class AuthorInfoAttribute : Attribute
    {
        private string _sAutor;

        private string _sFecha;

        private string _sEmail;

        private string _sTelefono;

        private string _sSinopsis;

        private string _sVersion;

        public AuthorInfoAttribute()
        {
        }

        public AuthorInfoAttribute(string sAutor, string sFecha = "", string sSinopsis = "")
        {
            Autor = sAutor;
            Fecha = sFecha;
            Sinopsis = sSinopsis;
        }

        /// <summary>
        /// This overload leaves Fecha at null rather than empty, because only the author and the
        /// synopsis are assigned.
        /// </summary>
        public AuthorInfoAttribute(string sAutor, string sSinopsis = "")
        {
            Autor = sAutor;
            Sinopsis = sSinopsis;
        }

        public string Autor
        {
            get
            {
                return _sAutor;
            }
            set
            {
                _sAutor = value;
            }
        }

        public string Fecha
        {
            get
            {
                return _sFecha;
            }
            set
            {
                _sFecha = value;
            }
        }

        public string Email
        {
            get
            {
                return _sEmail;
            }
            set
            {
                _sEmail = value;
            }
        }

        public string Telefono
        {
            get
            {
                return _sTelefono;
            }
            set
            {
                _sTelefono = value;
            }
        }

        public string Sinopsis
        {
            get
            {
                return _sSinopsis;
            }
            set
            {
                _sSinopsis = value;
            }
        }

        public string Version
        {
            get
            {
                return _sVersion;
            }
            set
            {
                _sVersion = value;
            }
        }
    }
    [AttributeUsage(System.AttributeTargets.All, Inherited = true, AllowMultiple = true)]
    internal sealed class EnumDescriptionAttribute : Attribute
    {
        protected string _sValue;

        public EnumDescriptionAttribute() { }
        public EnumDescriptionAttribute(string sValue)
        {
            _sValue = sValue;
        }
        public string Value
        {
            get
            {
                return _sValue;
            }
        }
    }
    internal static class EnumExtensions
    {
        /// <summary>
        /// The value must be a single named member that carries EnumDescriptionAttribute. A
        /// combined flags value turns ToString into a comma list, and that list matches no field
        /// name.
        /// </summary>
        public static string GetDescription(this Enum value)
        {
            Type enumType = value.GetType();

            FieldInfo field = enumType.GetField(value.ToString());

            // Only the first matching attribute returned by reflection is used. The embedded flag
            // decides whether inherited attributes are searched.
            EnumDescriptionAttribute attribute = ((IEnumerable<object>)field.GetCustomAttributes(typeof(EnumDescriptionAttribute), EmbeddedDataReader.ReadInt32(3932) != 0)).FirstOrDefault() as EnumDescriptionAttribute;

            return attribute.Value;
        }

        /// <summary>
        /// The attribute is ignored here. For example, a value equal to TEnum's member Red yields
        /// the string Red.
        /// </summary>
        public static string GetDescription<TEnum>(this Enum value)
        {
            return Enum.GetName(typeof(TEnum), value);
        }
    }
}
