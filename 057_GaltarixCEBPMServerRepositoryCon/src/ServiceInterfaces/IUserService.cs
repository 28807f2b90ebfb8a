/*
 * Internal session lifecycle contract: log on by password or by Windows authentication, both
 * yielding a Session, then validate or log off by session id.
 */
using Agility.Sdk.Model.Users;
using System;

namespace Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces
{
    internal interface IUserService : IWrappingService
    {
        Session LogOnWithPassword(UserIdentityWithPassword userIdentityWithPassword);

        Session LogOnWithWindowsAuthentication(short logOnProtocol, Boolean unconditionalLogOn);

        void LogOff(string sessionId);

        Session ValidateSession(string sessionId);
    }
}
