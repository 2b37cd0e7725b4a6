/*
 * Converts configuration strings to enum T regardless of case, so "store" and "Store" both give
 * CertificateType.Store. Non-string input goes to the base converter, and an unknown name makes
 * Enum.Parse throw ArgumentException.
 */
using System;
using System.Globalization;
using System.ComponentModel;
using System.Configuration;

namespace Vellelia.CWSI.Infrastructure.Configuration.Utilities
{
    public class CaseInsensitiveEnumConfigConverter<T> : ConfigurationConverterBase
    {
        public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType)
            => sourceType == typeof (string) || base.CanConvertFrom(context, sourceType);

        public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
        {
            var str = value as string;
            return str == null ? base.ConvertFrom(context, culture, value) : Enum.Parse(typeof (T), str, true);
        }
    }
}
