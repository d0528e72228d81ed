// Stand-in for IdentityServer4.AccessTokenValidation (package not served): the options and the
// AddIdentityServerAuthentication extension the code calls, built on AddJwtBearer. As the original,
// the named scheme is a policy scheme that forwards to the JWT scheme "<scheme>IdentityServerAuthenticationJwt".
using System;
using Microsoft.AspNetCore.Authentication;
using Microsoft.AspNetCore.Authentication.JwtBearer;
using Microsoft.Extensions.DependencyInjection;

namespace IdentityServer4.AccessTokenValidation
{
    public class IdentityServerAuthenticationOptions
    {
        public string Authority { get; set; }
        public bool RequireHttpsMetadata { get; set; } = true;
        public string ApiName { get; set; }
        public JwtBearerEvents JwtBearerEvents { get; set; }
    }

    public static class IdentityServerAuthenticationExtensions
    {
        public static AuthenticationBuilder AddIdentityServerAuthentication(this AuthenticationBuilder builder,
            string authenticationScheme, Action<IdentityServerAuthenticationOptions> configureOptions)
        {
            var jwtScheme = authenticationScheme + "IdentityServerAuthenticationJwt";
            builder.AddPolicyScheme(authenticationScheme, authenticationScheme, o => o.ForwardDefault = jwtScheme);
            return builder.AddJwtBearer(jwtScheme, jwt =>
            {
                var options = new IdentityServerAuthenticationOptions();
                configureOptions(options);
                jwt.Authority = options.Authority;
                jwt.RequireHttpsMetadata = options.RequireHttpsMetadata;
                jwt.Audience = options.ApiName;
                jwt.TokenValidationParameters.ValidateAudience = !string.IsNullOrEmpty(options.ApiName);
                // As the original: claim types stay as the authority wrote them ("sub", "role" ...).
                jwt.MapInboundClaims = false;
                jwt.TokenValidationParameters.NameClaimType = "name";
                jwt.TokenValidationParameters.RoleClaimType = "role";
                if (options.JwtBearerEvents != null) jwt.Events = options.JwtBearerEvents;
            });
        }
    }
}
