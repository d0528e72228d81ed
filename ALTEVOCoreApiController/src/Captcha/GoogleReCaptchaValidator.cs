/*
 * Checks reCAPTCHA tokens by posting them with a secret key to the siteverify endpoint and reading
 * the JSON reply. IsCaptchaPassedAsync looks only at the success flag. ValidateUserScoreAsync
 * first asks an optional remote switch whether checking is suppressed, then requires the
 * configured minimum score for the named action. The switch answer is kept in the shared memory
 * cache for 30 seconds, so most calls skip the extra HTTP request.
 */
using System;
using System.Collections.Generic;
using System.Net;
using System.Net.Http;
using System.Threading.Tasks;
using ALTEVO.Core.ApiController.Options;
using Microsoft.Extensions.Caching.Memory;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace ALTEVO.Core.ApiController.Captcha
{
    public class GoogleReCaptchaValidator : ICaptchaValidator
    {
        private readonly HttpClient _httpClient;
        private const string RemoteAddress = "https://www.google.com/recaptcha/api/siteverify";
        /// <summary>
        /// Not readonly because UpdateSecretKey can replace it, and every later verification
        /// request sends the new value.
        /// </summary>
        private string _secretKey;
        private string _suppressCaptchaValidatorUrl;
        private readonly string _suppressCaptchaValidatorUrlCacheKey;
        private readonly Dictionary<string, GoogleReCaptchaActionOptions> _actionOptions;
        private readonly ILogger<GoogleReCaptchaValidator> _logger;
        private readonly IMemoryCache _cache;
        private readonly TimeSpan _cacheLifetime;

        public GoogleReCaptchaValidator(HttpClient httpClient, IMemoryCache cache, IOptions<GoogleReCaptchaOptions> options,
            ILogger<GoogleReCaptchaValidator> logger)
        {
            _httpClient = httpClient;
            _cache = cache;
            _cacheLifetime = TimeSpan.FromSeconds(30);
            // The key depends only on the class name, so every instance that shares the same cache
            // also shares one switch value.
            _suppressCaptchaValidatorUrlCacheKey = $"{nameof(GoogleReCaptchaValidator)}-SuppressCaptchaValidatorAsync";
            _secretKey = options.Value?.SecretKey;
            _suppressCaptchaValidatorUrl = options.Value?.SuppressCaptchaValidatorUrl;
            // Actions may be null, and then ValidateUserScoreAsync throws for every action.
            _actionOptions = options?.Value?.Actions;
            _logger = logger;
        }

        public async Task<bool> IsCaptchaPassedAsync(string token)
        {
            dynamic response = await GetCaptchaResultDataAsync(token);
            // Only a success value equal to true passes; a missing or false value gives false.
            return response.success == true;
        }

        public virtual async Task<bool> ValidateUserScoreAsync(string token, string action)
        {
            // When suppression is on, the token is never sent and the action configuration is not
            // checked.
            if (await SuppressCaptchaValidatorAsync())
            {
                return true;
            }

            // A missing action entry is treated as a configuration error and thrown, not turned
            // into a false result.
            if (_actionOptions == null || !_actionOptions.TryGetValue(action, out var actionOptions))
            {
                _logger.LogError($"Missing captcha configuration for action {action}");
                throw new InvalidOperationException($"Missing captcha configuration for action {action}");
            }

            dynamic response = await GetCaptchaResultDataAsync(token);
            // All three must hold. With MinScore 0.5, success true, a matching action and score
            // 0.7, the result is true; with score 0.3 it falls through to false.
            if (response.success == true && (double)response.score >= actionOptions.MinScore
                && response.action == action)
            {
                return true;
            }

            _logger.LogDebug($"Captcha validation error - Response.success: {response.success}, Response.score: {response.score}, Response.action: {response.action}, MinScore: {actionOptions.MinScore}, Action: {action}");

            return false;
        }

        private async Task<bool> SuppressCaptchaValidatorAsync()
        {
            if (_cache.TryGetValue(_suppressCaptchaValidatorUrlCacheKey, out bool suppressCaptchaValidator))
            {
                return suppressCaptchaValidator;
            }

            // A missing or malformed switch URL caches false, so the URL is not checked again for
            // 30 seconds.
            if (string.IsNullOrEmpty(_suppressCaptchaValidatorUrl) ||
                !System.Uri.IsWellFormedUriString(_suppressCaptchaValidatorUrl, System.UriKind.RelativeOrAbsolute))
            {
                _cache.Set(_suppressCaptchaValidatorUrlCacheKey, false, _cacheLifetime);
                return false;
            }

            HttpResponseMessage httpRes = null;
            try
            {
                using (var httpClient = new HttpClient())
                {
                    httpRes = await httpClient.GetAsync(_suppressCaptchaValidatorUrl);

                    var res = await httpRes.Content.ReadAsStringAsync();

                    // A reply that is not JSON, or that deserializes to null, throws here and is
                    // handled by the catch below.
                    suppressCaptchaValidator = JsonConvert.DeserializeObject<SuppressCaptchaValidatorModel>(res).IsCaptchaSuppress;
                    _cache.Set(_suppressCaptchaValidatorUrlCacheKey, suppressCaptchaValidator, _cacheLifetime);
                }
            }
            catch (Exception e)
            {
                // Any failure caches false, so validation runs as normal. Unused is logged as the
                // status when no response arrived.
                _logger.LogDebug(e, $"Captcha validation suppress switch error - Response.StatusCode: {httpRes?.StatusCode ?? HttpStatusCode.Unused}, Exception: {e.Message}");
                _cache.Set(_suppressCaptchaValidatorUrlCacheKey, false, _cacheLifetime);
            }

            // Reads the value just stored above, whether it came from the switch or from the
            // catch.
            return _cache.Get<bool>(_suppressCaptchaValidatorUrlCacheKey);
        }

        public virtual async Task<JObject> GetCaptchaResultDataAsync(string token)
        {
            var content = new FormUrlEncodedContent(new[]
            {
                new KeyValuePair<string, string>("secret", _secretKey),
                new KeyValuePair<string, string>("response", token)
            });
            var res = await _httpClient.PostAsync(RemoteAddress, content);

            // A non-200 reply throws HttpRequestException, so callers of both public checks get an
            // exception rather than false.
            if (res.StatusCode != HttpStatusCode.OK)
            {
                throw new HttpRequestException(res.ReasonPhrase);
            }

            string jsonResult = await res.Content.ReadAsStringAsync();

            return JObject.Parse(jsonResult);
        }

        public void UpdateSecretKey(string key)
        {
            _secretKey = key;
        }
    }
}
