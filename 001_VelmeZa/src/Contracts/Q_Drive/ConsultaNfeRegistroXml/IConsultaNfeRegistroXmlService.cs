/*
 * Declares a query that takes an emission date range and a CNPJ and returns a notification handle
 * carrying the outcome.
 */
using VelmeZa.Contracts.NotificationHandle;
using System;

namespace VelmeZa.Contracts.Q_Drive.ConsultaNfeRegistroXml
{
    interface IConsultaNfeRegistroXmlService
    {
        INotificationHandle ConsultaNfeRegistroXml(DateTime dataInicio, DateTime dataFinal, string cnpj);
    }
}
