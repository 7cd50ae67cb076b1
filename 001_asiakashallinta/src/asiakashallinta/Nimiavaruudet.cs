// Namespaces that KonekTiliotelomake imports. No type of this program lives in them; they are
// declared so that its using directives resolve.
namespace asiakashallinta.Taulut { }
namespace asiakashallinta.Lisatiedot { }
namespace asiakashallinta.Henkilo { }
namespace asiakashallinta.Varaukset { }
namespace asiakashallinta.Tapahtumat { }
namespace asiakashallinta.Tuntiveloitukset { }
namespace asiakashallinta.Tulosteet { }
