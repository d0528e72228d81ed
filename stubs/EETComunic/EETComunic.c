/* Stand-in for the native EETComunic.dll (Windows, cdecl exports OdesliUctenkuCertFile and
 * OdesliUctenkuCertBase64) that 018 EETCommunicator declares. Built as libEETComunic.so, it takes the
 * same 35 arguments and hands them to the managed sender EETComunicStandIn.dll beside it (loaded into
 * the running Mono domain), which signs the receipt and sends it; the reply comes back as UTF-8 text. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <libgen.h>
#include <stdio.h>
#include <string.h>
#include <mono/jit/jit.h>
#include <mono/metadata/assembly.h>
#include <mono/metadata/class.h>
#include <mono/metadata/object.h>
#include <mono/metadata/threads.h>

typedef void (*TGetStrProc)(const mono_unichar2 *s);

static MonoString *str(MonoDomain *d, const mono_unichar2 *s)
{
    int n = 0;
    if (!s) return NULL;
    while (s[n]) n++;
    return mono_string_new_utf16(d, s, n);
}

static char *send(mono_bool base64, int KdoOdesila, int IDDokladu, const mono_unichar2 *URLEETServer,
    const mono_unichar2 *Certifikat, const mono_unichar2 *PFXCertPassword, int prvni_zaslani, int overeni,
    const mono_unichar2 *id_pokl, int id_provoz, const mono_unichar2 *porad_cis, double dat_trzby,
    const mono_unichar2 *dic_popl, const mono_unichar2 *dic_poverujiciho, double *castky /* 14 amounts */,
    unsigned char rezim, double DokladTimeout, double TechnicTimeout, TGetStrProc onTechnicTimeout, int online,
    const mono_unichar2 *ProxyServer, const mono_unichar2 *ProxyUser, const mono_unichar2 *ProxyPassword)
{
    static MonoMethod *method;
    MonoDomain *d = mono_domain_get();
    if (!d) { d = mono_get_root_domain(); mono_thread_attach(d); }
    if (!method) {
        Dl_info info;
        char path[4096];
        dladdr((void *)&send, &info);
        snprintf(path, sizeof path, "%s", info.dli_fname);
        snprintf(path + strlen(dirname(path)), sizeof path - strlen(path), "/EETComunicStandIn.dll");
        MonoAssembly *a = mono_domain_assembly_open(d, path);
        if (!a) return strdup("Chyba: EETComunicStandIn.dll nenalezena");
        MonoClass *k = mono_class_from_name(mono_assembly_get_image(a), "EETComunicStandIn", "Odesilatel");
        method = k ? mono_class_get_method_from_name(k, "OdesliUctenku", 36) : NULL;
        if (!method) return strdup("Chyba: EETComunicStandIn.Odesilatel.OdesliUctenku nenalezena");
    }
    mono_bool b64 = base64, prvni = prvni_zaslani != 0, over = overeni != 0, onl = online != 0;
    void *callback = (void *)onTechnicTimeout;
    void *args[36] = { &b64, &KdoOdesila, &IDDokladu, str(d, URLEETServer), str(d, Certifikat), str(d, PFXCertPassword),
        &prvni, &over, str(d, id_pokl), &id_provoz, str(d, porad_cis), &dat_trzby, str(d, dic_popl), str(d, dic_poverujiciho) };
    for (int i = 0; i < 14; i++) args[14 + i] = &castky[i];
    args[28] = &rezim; args[29] = &DokladTimeout; args[30] = &TechnicTimeout; args[31] = &callback; args[32] = &onl;
    args[33] = str(d, ProxyServer); args[34] = str(d, ProxyUser); args[35] = str(d, ProxyPassword);
    MonoObject *exc = NULL;
    MonoObject *result = mono_runtime_invoke(method, NULL, args, &exc);
    if (exc) {
        MonoString *text = mono_object_to_string(exc, NULL);
        char *s = mono_string_to_utf8(text);
        char *r = malloc(strlen(s) + 8);
        sprintf(r, "Chyba: %s", s);
        mono_free(s);
        return r;
    }
    return result ? mono_string_to_utf8((MonoString *)result) : NULL;
}

#define PARAMS int KdoOdesila, int IDDokladu, const mono_unichar2 *URLEETServer, const mono_unichar2 *Certifikat, \
    const mono_unichar2 *PFXCertPassword, int prvni_zaslani, int overeni, const mono_unichar2 *id_pokl, int id_provoz, \
    const mono_unichar2 *porad_cis, double dat_trzby, const mono_unichar2 *dic_popl, const mono_unichar2 *dic_poverujiciho, \
    double pouzit_zboz1, double pouzit_zboz2, double pouzit_zboz3, double zakl_dan1, double zakl_dan2, double zakl_dan3, \
    double zakl_nepodl_dph, double dan1, double dan2, double dan3, double celk_trzba, double cest_sluz, double cerp_zuct, \
    double urceno_cerp_zuct, unsigned char rezim, double DokladTimeout, double TechnicTimeout, TGetStrProc onTechnicTimeout, \
    int online, const mono_unichar2 *ProxyServer, const mono_unichar2 *ProxyUser, const mono_unichar2 *ProxyPassword
#define CASTKY { pouzit_zboz1, pouzit_zboz2, pouzit_zboz3, zakl_dan1, zakl_dan2, zakl_dan3, zakl_nepodl_dph, dan1, dan2, dan3, \
    celk_trzba, cest_sluz, cerp_zuct, urceno_cerp_zuct }
#define ARGS(b) b, KdoOdesila, IDDokladu, URLEETServer, Certifikat, PFXCertPassword, prvni_zaslani, overeni, id_pokl, \
    id_provoz, porad_cis, dat_trzby, dic_popl, dic_poverujiciho, castky, rezim, DokladTimeout, TechnicTimeout, \
    onTechnicTimeout, online, ProxyServer, ProxyUser, ProxyPassword

char *OdesliUctenkuCertFile(PARAMS) { double castky[] = CASTKY; return send(ARGS(0)); }
char *OdesliUctenkuCertBase64(PARAMS) { double castky[] = CASTKY; return send(ARGS(1)); }
