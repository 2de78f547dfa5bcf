/*
 * Three Json.NET converters translate the nullable enums EStatusOrder, EDeliveryTypes and
 * EPaymentTypes to and from the text in each member's DescriptionAttribute. Writing looks up the
 * member's field by name and emits its description, while reading scans every field of the enum
 * for a description equal to the incoming string. All three classes repeat the same logic and
 * differ only in the enum they handle and the exception message. Comparison ignores case because
 * both sides are lowercased before matching.
 */
using IntegradorPluggTo.Enums;
using Newtonsoft.Json;
using System;
using System.Reflection;
using System.ComponentModel;
namespace IntegradorPluggTo.ValueObjects
{
    internal class StatusOrderTypeConverter : JsonConverter
    {
        public override bool CanConvert(Type objectType)
        {
            // Only the nullable type matches, so if this converter is chosen through CanConvert, a
            // property typed as plain EStatusOrder is not handled by it.
            return (objectType == typeof(EStatusOrder?));
        }

        public override void WriteJson(JsonWriter writer, object value, JsonSerializer serializer)
        {
            if (value is EStatusOrder status)
            {
                // A member without a Description falls back to its lowercased name, so a member
                // named Abc is written as "abc".
                var description = status.GetType()
                                   .GetField(status.ToString())
                                   .GetCustomAttribute<DescriptionAttribute>()?
                                   .Description ?? status.ToString().ToLower();

                writer.WriteValue(description);
            }
            else
            {
                writer.WriteNull();
            }
        }

        public override object ReadJson(JsonReader reader, Type objectType, object existingValue, JsonSerializer serializer)
        {
            if (reader.TokenType == JsonToken.String)
            {
                // The incoming text is lowercased here and each description is lowercased below,
                // so "ABC" and "abc" match the same member.
                var value = reader.Value?.ToString()?.ToLower();
                // GetFields also returns the enum's instance backing field, which has no
                // Description and is skipped, so GetValue(null) is only reached for static member
                // fields.
                foreach (var field in typeof(EStatusOrder).GetFields())
                {
                    var descriptionAttribute = field.GetCustomAttribute<DescriptionAttribute>();
                    if (descriptionAttribute != null && descriptionAttribute.Description.ToLower() == value)
                    {
                        return (EStatusOrder)field.GetValue(null);
                    }
                }
                // Reading matches descriptions only, so a value written through the lowercase-name
                // fallback is not found here and ends in this exception.
                throw new ArgumentException("Invalid status order type");
            }
            // Any non-string token, such as a JSON null or a number, becomes null without
            // advancing or validating further.
            return null;
        }
    }
    internal class DeliveryTypeConverter : JsonConverter
    {
        public override bool CanConvert(Type objectType)
        {
            // Only EDeliveryTypes? matches, following the same nullable-only rule as the status
            // converter.
            return (objectType == typeof(EDeliveryTypes?));
        }

        public override void WriteJson(JsonWriter writer, object value, JsonSerializer serializer)
        {
            if (value is EDeliveryTypes deliveryType)
            {
                var description = deliveryType.GetType()
                                   .GetField(deliveryType.ToString())
                                   .GetCustomAttribute<DescriptionAttribute>()
                                   ?.Description ?? deliveryType.ToString().ToLower();

                writer.WriteValue(description);
            }
            else
            {
                writer.WriteNull();
            }
        }

        public override object ReadJson(JsonReader reader, Type objectType, object existingValue, JsonSerializer serializer)
        {
            if (reader.TokenType == JsonToken.String)
            {
                var value = reader.Value?.ToString()?.ToLower();
                foreach (var field in typeof(EDeliveryTypes).GetFields())
                {
                    var descriptionAttribute = field.GetCustomAttribute<DescriptionAttribute>();
                    // If two members share a description, the first field returned by GetFields
                    // wins.
                    if (descriptionAttribute != null && descriptionAttribute.Description.ToLower() == value)
                    {
                        return (EDeliveryTypes)field.GetValue(null);
                    }
                }
                throw new ArgumentException("Invalid delivery type");
            }
            return null;
        }
    }
    internal class PaymentTypeConverter : JsonConverter
    {
        public override bool CanConvert(Type objectType)
        {
            // Only EPaymentTypes? matches; a non-nullable EPaymentTypes property is not selected
            // by this check.
            return (objectType == typeof(EPaymentTypes?));
        }

        public override void WriteJson(JsonWriter writer, object value, JsonSerializer serializer)
        {
            if (value is EPaymentTypes paymentType)
            {
                var description = paymentType.GetType()
                                   .GetField(paymentType.ToString())
                                   .GetCustomAttribute<DescriptionAttribute>()?
                                   .Description ?? paymentType.ToString().ToLower();

                writer.WriteValue(description);
            }
            else
            {
                writer.WriteNull();
            }
        }

        public override object ReadJson(JsonReader reader, Type objectType, object existingValue, JsonSerializer serializer)
        {
            if (reader.TokenType == JsonToken.String)
            {
                var value = reader.Value?.ToString()?.ToLower();
                foreach (var field in typeof(EPaymentTypes).GetFields())
                {
                    var descriptionAttribute = field.GetCustomAttribute<DescriptionAttribute>();
                    // Matching is on the description text alone, so a member lacking a Description
                    // can never be produced when reading.
                    if (descriptionAttribute != null && descriptionAttribute.Description.ToLower() == value)
                    {
                        return (EPaymentTypes)field.GetValue(null);
                    }
                }
                throw new ArgumentException("Invalid payment type");
            }
            // A null or numeric payment token yields null rather than an enum value.
            return null;
        }
    }

}
