/*
 * Declares an internal query contract that takes a start and end DateTime, a cnpj string and a
 * DocFiscais kind, and returns an INotificationHandle.
 */
using System;
using VelmeZa.Contracts.NotificationHandle;
using VelmeZa.Utils.Enums;

namespace VelmeZa.Contracts.Q_Drive;

internal interface IConsultaRegistroXmlService
{
    INotificationHandle ConsultaRegistroXml(
        DateTime dataInicio,
        DateTime dataFinal,
        string cnpj,
        DocFiscais docFiscal);
}
