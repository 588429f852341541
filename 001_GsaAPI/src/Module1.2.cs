using System;
using System.Threading;
using StandardLibrary;
using b;

internal partial class Module1 {
  /// <summary>
  /// Copies one 8-byte pointer value from *_Val into *_Obj. The source slot is left unchanged, so
  /// both slots then hold the same pointer.
  /// </summary>
  internal unsafe static void cjs(wg** _Obj, wg** _Val) {
    *(long*)((nint)_Obj) = *(long*)_Val;
  }

  /// <summary>
  /// Each of these hands a block of exactly 48 bytes to bhd. The allocator argument _Al is never
  /// read, so only the pointer and the fixed size matter.
  /// </summary>
  internal unsafe static void cki(yj* _Al, Block48Slot01* _Ptr) {
    bhd(_Ptr, (ulong)48);
  }

  internal unsafe static void ckj(yk* _Al, wk* _Ptr) {
    bhd(_Ptr, (ulong)48);
  }

  internal unsafe static void ckk(yl* _Al, Block48Slot02* _Ptr) {
    bhd(_Ptr, (ulong)48);
  }

  internal unsafe static void ckl(ym* _Al, Block48Slot06* _Ptr) {
    bhd(_Ptr, (ulong)48);
  }

  internal unsafe static void ckm(yo* _Al, Block48Slot03* _Ptr) {
    bhd(_Ptr, (ulong)48);
  }

  internal unsafe static void ckn(yq* _Al, Block48Slot05* _Ptr) {
    bhd(_Ptr, (ulong)48);
  }

  internal unsafe static void cko(ys* _Al, aaz* _Ptr) {
    bhd(_Ptr, (ulong)48);
  }

  internal unsafe static void ckp(yu* _Al, abv* _Ptr) {
    bhd(_Ptr, (ulong)48);
  }

  internal unsafe static void ckq(yw* _Al, Block48Slot04* _Ptr) {
    bhd(_Ptr, (ulong)48);
  }

  internal unsafe static void ckr(za* _Al, wq* _Ptr) {
    bhd(_Ptr, (ulong)48);
  }

  internal unsafe static void cks(zc* _Al, abw* _Ptr) {
    bhd(_Ptr, (ulong)48);
  }

  internal unsafe static void ckt(ze* _Al, abx* _Ptr) {
    bhd(_Ptr, (ulong)48);
  }

  internal unsafe static void ckv(zh* _Al, Block48Slot08* _Ptr) {
    bhd(_Ptr, (ulong)48);
  }

  internal unsafe static void ckw(zj* _Al, Block48Slot09* _Ptr) {
    bhd(_Ptr, (ulong)48);
  }

  internal unsafe static void ckx(zl* _Al, aca* _Ptr) {
    bhd(_Ptr, (ulong)48);
  }

  internal unsafe static void cky(zn* _Al, acb* _Ptr) {
    bhd(_Ptr, (ulong)48);
  }

  internal unsafe static void ckz(zp* _Al, acc* _Ptr) {
    bhd(_Ptr, (ulong)48);
  }

  internal unsafe static void cla(zr* _Al, acd* _Ptr) {
    bhd(_Ptr, (ulong)48);
  }

  internal unsafe static void clb(zt* _Al, ace* _Ptr) {
    bhd(_Ptr, (ulong)48);
  }

  internal unsafe static void clc(zv* _Al, acf* _Ptr) {
    bhd(_Ptr, (ulong)48);
  }

  internal unsafe static void cld(zw* _Al, wu* _Ptr) {
    bhd(_Ptr, (ulong)48);
  }

  internal unsafe static void cle(aaa* _Al, acg* _Ptr) {
    bhd(_Ptr, (ulong)48);
  }

  internal unsafe static void clf(aac* _Al, ach* _Ptr) {
    bhd(_Ptr, (ulong)48);
  }

  internal unsafe static void clg(aad* _Al, ww* _Ptr) {
    bhd(_Ptr, (ulong)48);
  }

  internal unsafe static void clh(aaf* _Al, aci* _Ptr) {
    bhd(_Ptr, (ulong)48);
  }

  internal unsafe static void cli(aah* _Al, Block48Slot07* _Ptr) {
    bhd(_Ptr, (ulong)48);
  }

  internal unsafe static void clj(aaj* _Al, ack* _Ptr) {
    bhd(_Ptr, (ulong)48);
  }

  internal unsafe static void clk(aal* _Al, acl* _Ptr) {
    bhd(_Ptr, (ulong)48);
  }

  internal unsafe static void cll(aan* _Al, acm* _Ptr) {
    bhd(_Ptr, (ulong)48);
  }

  /// <summary>
  /// Unlike the 48-byte group above, this slot type is released with a size of 32.
  /// </summary>
  internal unsafe static void clp(aas* _Al, ju* _Ptr) {
    bhd(_Ptr, (ulong)32);
  }

  internal unsafe static void clq(cj** _Obj, cj** _Val) {
    *(long*)((nint)_Obj) = *(long*)_Val;
  }

  internal unsafe static void cpb(adh** _Obj, adh** _Val) {
    *(long*)((nint)_Obj) = *(long*)_Val;
  }

  /// <summary>
  /// Returns a constant and never reads self, so every instance gives the same value.
  /// </summary>
  internal unsafe static ulong cpy(tk* self) {
    return (ulong)288230376151711743;
  }

  /// <summary>
  /// Overwrites the first 8 bytes of self with cva's result, computed from the same memory viewed
  /// as xg. The cqd to cry methods below follow this pattern.
  /// </summary>
  internal unsafe static void cqb(to* self) {
    *(long*)self = cva((xg*)self);
  }

  internal unsafe static void cqd(tp* self) {
    *(long*)self = cvb((xi*)self);
  }

  internal unsafe static ulong cqf(tr* self) {
    return (ulong)384307168202282325;
  }

  internal unsafe static void cqk(tt* self) {
    *(long*)self = cvd((xm*)self);
  }

  internal unsafe static void cqm(tu* self) {
    *(long*)self = cve((xo*)self);
  }

  internal unsafe static void cqo(tv* self) {
    *(long*)self = cvf((xq*)self);
  }

  internal unsafe static void cqq(tw* self) {
    *(long*)self = cvg((xs*)self);
  }

  internal unsafe static void cqs(tx* self) {
    *(long*)self = cvh((xu*)self);
  }

  internal unsafe static void cqu(ty* self) {
    *(long*)self = cvi((xw*)self);
  }

  internal unsafe static void cqw(tz* self) {
    *(long*)self = cvj((ya*)self);
  }

  internal unsafe static void cqy(ua* self) {
    *(long*)self = cvk((yc*)self);
  }

  internal unsafe static void cra(ub* self) {
    *(long*)self = cvl((ye*)self);
  }

  internal unsafe static void crc(uc* self) {
    *(long*)self = cvm((yg*)self);
  }

  internal unsafe static void cre(ud* self) {
    *(long*)self = cvn((yi*)self);
  }

  internal unsafe static void cry(wf* self) {
    *(long*)self = cvo((aaq*)self);
  }

  /// <summary>
  /// bud is called only when the stored word is nonzero. The word is not cleared here.
  /// </summary>
  internal unsafe static void crz(ahf* self) {
    var value = *(ulong*)self;
    if (value != 0) {
      bud(value);
    }
  }

  internal unsafe static void csa(ahg* self) {
    var value = *(ulong*)self;
    if (value != 0) {
      bue(value);
    }
  }

  internal unsafe static void csb(ahh* self) {
    var value = *(ulong*)self;
    if (value != 0) {
      buf(value);
    }
  }

  internal unsafe static ulong cse(NativeVectorStorage* self) {
    return (ulong)92233720368547758;
  }

  internal unsafe static void csx(adg** _Obj, adg** _Val) {
    *(long*)((nint)_Obj) = *(long*)_Val;
  }

  internal unsafe static void csy(acp** _Obj, acp** _Val) {
    *(long*)((nint)_Obj) = *(long*)_Val;
  }

  internal unsafe static void cta(acq** _Obj, acq** _Val) {
    *(long*)((nint)_Obj) = *(long*)_Val;
  }

  internal unsafe static void ctb(acu** _Obj, acu** _Val) {
    *(long*)((nint)_Obj) = *(long*)_Val;
  }

  internal unsafe static void cte(acv** _Obj, acv** _Val) {
    *(long*)((nint)_Obj) = *(long*)_Val;
  }

  internal unsafe static void cth(acw** _Obj, acw** _Val) {
    *(long*)((nint)_Obj) = *(long*)_Val;
  }

  internal unsafe static void ctk(acx** _Obj, acx** _Val) {
    *(long*)((nint)_Obj) = *(long*)_Val;
  }

  internal unsafe static void ctn(acy** _Obj, acy** _Val) {
    *(long*)((nint)_Obj) = *(long*)_Val;
  }

  internal unsafe static void ctq(acz** _Obj, acz** _Val) {
    *(long*)((nint)_Obj) = *(long*)_Val;
  }

  internal unsafe static void ctt(ada** _Obj, ada** _Val) {
    *(long*)((nint)_Obj) = *(long*)_Val;
  }

  internal unsafe static void ctw(adb** _Obj, adb** _Val) {
    *(long*)((nint)_Obj) = *(long*)_Val;
  }

  internal unsafe static void ctz(adc** _Obj, adc** _Val) {
    *(long*)((nint)_Obj) = *(long*)_Val;
  }

  internal unsafe static void cuc(ade** _Obj, ade** _Val) {
    *(long*)((nint)_Obj) = *(long*)_Val;
  }

  internal unsafe static void cuf(adf** _Obj, adf** _Val) {
    *(long*)((nint)_Obj) = *(long*)_Val;
  }

  internal unsafe static void cuy(wg** _Obj, wg** _Val) {
    *(long*)((nint)_Obj) = *(long*)_Val;
  }

  internal unsafe static void cvc(adh** _Obj, adh** _Val) {
    *(long*)((nint)_Obj) = *(long*)_Val;
  }

  /// <summary>
  /// Intentionally empty; calling it has no effect.
  /// </summary>
  internal unsafe static void cvp(ail* self) {
  }

  internal unsafe static ulong cwj(to* self) {
    return (ulong)79511827903920481;
  }

  internal unsafe static ulong cwv(tp* self) {
    return (ulong)74382032555280450;
  }

  internal unsafe static ulong cww(tq* self) {
    return (ulong)2305843009213693951;
  }

  /// <summary>
  /// Same rule as crz: dga runs only for a nonzero stored word.
  /// </summary>
  internal unsafe static void cwx(sn._Clear_guard* self) {
    var value = *(ulong*)self;
    if (value != 0) {
      dga(value);
    }
  }

  internal unsafe static ulong cxa(tt* self) {
    return (ulong)74382032555280450;
  }

  internal unsafe static ulong cxe(tu* self) {
    return (ulong)82351536043346212;
  }

  internal unsafe static ulong cxi(tv* self) {
    return (ulong)32476662101601323;
  }

  internal unsafe static ulong cxm(tw* self) {
    return (ulong)57646075230342348;
  }

  internal unsafe static ulong cxq(tx* self) {
    return (ulong)60680079189834051;
  }

  internal unsafe static ulong cxu(ty* self) {
    return (ulong)76861433640456465;
  }

  internal unsafe static ulong cxy(tz* self) {
    return (ulong)33418014626285419;
  }

  internal unsafe static ulong cyc(ua* self) {
    return (ulong)6883113460339384;
  }

  internal unsafe static ulong cyg(ub* self) {
    return (ulong)69874030582233150;
  }

  internal unsafe static ulong cyk(uc* self) {
    return (ulong)40453386126556034;
  }

  internal unsafe static ulong cyo(ud* self) {
    return (ulong)42700796466920258;
  }

  internal unsafe static ulong cys(wf* self) {
    return (ulong)40453386126556034;
  }

  internal unsafe static ulong cyv(mw* self) {
    return (ulong)177372539170284150;
  }

  internal unsafe static ulong cyy(mx* self) {
    return (ulong)256204778801521550;
  }

  internal unsafe static ulong czb(NativeLineCollection* self) {
    return (ulong)256204778801521550;
  }

  internal unsafe static ulong czh(px* self) {
    return (ulong)88686269585142075;
  }

  internal unsafe static ulong czl(pw* self) {
    return (ulong)100254043878856258;
  }

  internal unsafe static ulong czp(pv* self) {
    return (ulong)34937015291116575;
  }

  internal unsafe static ulong czt(pz* self) {
    return (ulong)65881228834676970;
  }

  internal unsafe static ulong czx(po* self) {
    return (ulong)69874030582233150;
  }

  internal unsafe static ulong dab(pu* self) {
    return (ulong)92233720368547758;
  }

  internal unsafe static ulong daf(pt* self) {
    return (ulong)36028797018963967;
  }

  internal unsafe static ulong daj(ps* self) {
    return (ulong)6987403058223315;
  }

  internal unsafe static ulong dan(pr* self) {
    return (ulong)82351536043346212;
  }

  internal unsafe static ulong dar(pq* self) {
    return (ulong)44343134792571037;
  }

  internal unsafe static ulong dav(pp* self) {
    return (ulong)47058020596197835;
  }

  internal unsafe static ulong daz(pl* self) {
    return (ulong)36600682685931650;
  }

  internal unsafe static ulong dbd(pk* self) {
    return (ulong)33909456017848440;
  }

  internal unsafe static ulong dbh(pj* self) {
    return (ulong)67818912035696880;
  }

  internal unsafe static ulong dbl(pi* self) {
    return (ulong)19877956975980120;
  }

  internal unsafe static ulong dbp(ph* self) {
    return (ulong)32940614417338485;
  }

  internal unsafe static ulong dbt(pg* self) {
    return (ulong)18900352534538475;
  }

  internal unsafe static ulong dbx(pf* self) {
    return (ulong)32025597350190193;
  }

  internal unsafe static ulong dcb(pe* self) {
    return (ulong)33418014626285419;
  }

  internal unsafe static void dee(acp** _Obj, acp** _Val) {
    *(long*)((nint)_Obj) = *(long*)_Val;
  }

  internal unsafe static void def(acq** _Obj, acq** _Val) {
    *(long*)((nint)_Obj) = *(long*)_Val;
  }

  internal unsafe static void deg(acu** _Obj, acu** _Val) {
    *(long*)((nint)_Obj) = *(long*)_Val;
  }

  internal unsafe static void deh(acv** _Obj, acv** _Val) {
    *(long*)((nint)_Obj) = *(long*)_Val;
  }

  internal unsafe static void dei(acw** _Obj, acw** _Val) {
    *(long*)((nint)_Obj) = *(long*)_Val;
  }

  internal unsafe static void dej(acx** _Obj, acx** _Val) {
    *(long*)((nint)_Obj) = *(long*)_Val;
  }

  internal unsafe static void dek(acy** _Obj, acy** _Val) {
    *(long*)((nint)_Obj) = *(long*)_Val;
  }

  internal unsafe static void del(acz** _Obj, acz** _Val) {
    *(long*)((nint)_Obj) = *(long*)_Val;
  }

  internal unsafe static void dem(ada** _Obj, ada** _Val) {
    *(long*)((nint)_Obj) = *(long*)_Val;
  }

  internal unsafe static void den(adb** _Obj, adb** _Val) {
    *(long*)((nint)_Obj) = *(long*)_Val;
  }

  internal unsafe static void deo(adc** _Obj, adc** _Val) {
    *(long*)((nint)_Obj) = *(long*)_Val;
  }

  internal unsafe static void dep(ade** _Obj, ade** _Val) {
    *(long*)((nint)_Obj) = *(long*)_Val;
  }

  internal unsafe static void deq(adf** _Obj, adf** _Val) {
    *(long*)((nint)_Obj) = *(long*)_Val;
  }

  internal unsafe static void der(adg** _Obj, adg** _Val) {
    *(long*)((nint)_Obj) = *(long*)_Val;
  }

  /// <summary>
  /// Passes self twice, once as the table and once as its first 8-byte word, so dhd gets both the
  /// object and that stored value.
  /// </summary>
  internal unsafe static cj* dgr(ci* self, ch* key) {
    return dhd((cl*)self, *(long*)self, key);
  }

  /// <summary>
  /// _Count counts wide characters, not bytes. The result is negative, zero or positive as with
  /// wmemcmp, and a zero _Count compares equal.
  /// </summary>
  internal unsafe static int dhg(char* _First1, char* _First2, ulong _Count) {
    return wmemcmp(_First1, _First2, _Count);
  }

  internal unsafe static void dhj(kl* self) {
    dhi(self);
  }

  /// <summary>
  /// Placement delete does nothing, because placement new took no memory of its own.
  /// </summary>
  internal unsafe static void delete(void* pointer, void* place, g.__clr_placement_new_t tag) {
  }

  internal unsafe static void dhn(msclr.interop.details.ajk* self) {
    dkr(*(long*)self);
  }

  internal unsafe static void dhq(Eigen.@internal.InternalBlock8* self) {
  }

  internal unsafe static void dhr(Eigen.@internal.cr* self) {
  }

  internal unsafe static void delete(void* pointer, void* place, e.__clr_placement_new_t tag) {
  }

  internal static void dhv() {
    bdc = bdi;
  }

  /// <summary>
  /// Moves ownership: _Right is zeroed before self takes the pointer, so only one holder keeps it.
  /// Any pointer already in self is overwritten without being freed.
  /// </summary>
  internal unsafe static NativeBufferHandle* dia(NativeBufferHandle* self, NativeBufferHandle* _Right) {
    var pointer = (void*)*(long*)_Right;
    *(long*)_Right = 0;
    *(long*)self = (long)pointer;
    return self;
  }

  /// <summary>
  /// Frees a 32-byte block only when the pointer is non-null. The slot itself is not zeroed.
  /// </summary>
  internal unsafe static void dib(NativeBufferHandle* self) {
    var pointer = (void*)*(long*)self;
    if (pointer != null) {
      delete(pointer, (ulong)32);
    }
  }

  /// <summary>
  /// Always throws. It keeps the exception that first stopped the load and the one raised while
  /// cleaning up after it.
  /// </summary>
  internal static void dic(Exception innerException, Exception nestedException)
  {
    throw new ModuleLoadExceptionHandlerException(
      message: "A nested exception occurred after the primary exception that caused the C++ module to fail to load.\n",
      innerException: innerException, 
      nestedException: nestedException);
  }

  internal static void did(string errorMessage)
  {
    throw new ModuleLoadException(message: errorMessage);
  }

  internal static void did(string errorMessage, Exception innerException)
  {
    throw new ModuleLoadException(message: errorMessage, innerException: innerException);
  }

  /// <summary>
  /// The handler runs at module unload through ModuleUninitializer.
  /// </summary>
  internal static void die(EventHandler handler)
  {
    ModuleUninitializer._ModuleUninitializer.AddHandler(handler: handler);
  }

  [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.U1)]
  internal static bool __scrt_is_safe_for_managed_code() {
    // Reasons 0 and 1 are DllMain's process detach and attach. Managed code is refused while
    // either is in progress, because the loader lock is held then.
    uint reason = __scrt_native_dllmain_reason;
    switch (reason) {
      case 0:
      case 1: {
        return false;
      }

      default: {
        return true;
      }
    }
  }

  [System.Security.SecuritySafeCriticalAttribute()]
  internal unsafe static int dii(void* cookie) {
    // Keeps the method from being empty and always returns 0.
    GC.KeepAlive(obj: int.MaxValue);
    return 0;
  }

  [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.U1)]
  [System.Security.SecuritySafeCriticalAttribute()]
  internal static bool dil() {
    int result;
    // True when one of two paths still needs initialising: dij holds and bei is unset, or dik
    // holds and beo is unset with native startup not yet begun.
    if (((dij() && !bei) || (dik() && !beo && __scrt_current_native_startup_state == __scrt_native_startup_state.__scrt_native_not_initialized)) == true) {
      result = 1;
    } else {
      result = 0;
    }
    return ((byte)(result)) != 0;
  }

  [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.U1)]
  internal static bool dim() {
    return beg;
  }

  internal static void dio() {
    bek = 0;
  }

  internal static void dip() {
    beb = 0;
  }

  internal static void diq() {
    bem = false;
  }

  internal static void dir() {
    ben = Progress.Stopped;
  }

  internal static void dis() {
    bed = Progress.Stopped;
  }

  internal static void dit() {
    bep = Progress.Stopped;
  }

  internal static void diu() {
    bef = Progress.Stopped;
  }

  [System.Security.SecuritySafeCriticalAttribute()]
  internal unsafe static void diw(LanguageSupport* languageSupport)
  {
    // The message is stored before din runs, so a failure inside din reports this stage.
    djl((ajq*)languageSupport, "The C++ module failed to load while attempting to initialize the default appdomain.\n");
    din();
  }

  [System.Diagnostics.DebuggerStepThroughAttribute()]
  [System.Security.SecurityCritical()]
  internal unsafe static void dja(LanguageSupport* languageSupport) {
    // Sets the failure message first, then registers djf so unload runs the shutdown path.
    djl((ajq*)languageSupport, "The C++ module failed to load during registration for the unload events.\n");
    die(new EventHandler(djf));
  }

  [System.Security.SecurityCritical()]
  internal static void djc() {
    _app_exit_callback();
  }

  [System.Security.SecurityCriticalAttribute()]
  internal unsafe static int djd(void* cookie) {
    // Order matters: exit callbacks first, then _cexit only if bel shows it is owed. The startup
    // state is reset so a later load can initialise again.
    _exit_callback();
    bei = false;
    if (bel) {
      _cexit();
      __scrt_current_native_startup_state = __scrt_native_startup_state.__scrt_native_not_initialized;
      bel = false;
    }
    beo = false;
    return 0;
  }

  [System.Runtime.ConstrainedExecution.ReliabilityContractAttribute(consistencyGuarantee: System.Runtime.ConstrainedExecution.Consistency.WillNotCorruptState, cer: System.Runtime.ConstrainedExecution.Cer.Success)]
  [System.Runtime.ConstrainedExecution.PrePrepareMethodAttribute()]
  [System.Security.SecurityCriticalAttribute()]
  internal static void djf(object sender, EventArgs e) {
    // The Interlocked.Exchange on beb lets the body run at most once, even if several unload
    // events arrive, until dip clears beb. It is also skipped while bek is 0.
    if (bek != 0 && Interlocked.Exchange(value: 1, location1: ref beb) == 0) {
      // djc always runs, but dje runs only for the caller that brings bej to zero.
      var lastReference = Interlocked.Decrement(ref bej) == 0;
      djc();
      if (lastReference == true) {
        dje();
      }
    }
  }

  [System.Security.SecurityCriticalAttribute()]
  [System.Diagnostics.DebuggerStepThroughAttribute()]
  [System.Runtime.ConstrainedExecution.ReliabilityContractAttribute(consistencyGuarantee: System.Runtime.ConstrainedExecution.Consistency.WillNotCorruptState, cer: System.Runtime.ConstrainedExecution.Cer.Success)]
  internal unsafe static void djg(LanguageSupport* languageSupport, Exception innerException) {
    try {
      // Undoes djj's increment after a failed load. A failure during cleanup is reported together
      // with the original exception.
      var lastReference = Interlocked.Decrement(ref bej) == 0;
      djc();
      if (lastReference == true) {
        dje();
      }
    } catch (Exception nestedException) {
      dic(innerException: innerException, nestedException: nestedException);
    } catch {
      dic(innerException: innerException, nestedException: null);
    }
  }

  [System.Security.SecurityCriticalAttribute()]
  internal unsafe static LanguageSupport* djh(LanguageSupport* languageSupport) {
    djn((ajq*)languageSupport);
    return languageSupport;
  }

  [System.Security.SecurityCriticalAttribute()]
  internal unsafe static void dji(LanguageSupport* languageSupport) {
    djm((ajq*)languageSupport);
  }

  [System.Security.SecurityCriticalAttribute()]
  [System.Diagnostics.DebuggerStepThroughAttribute()]
  [System.Runtime.ConstrainedExecution.ReliabilityContractAttribute(consistencyGuarantee: System.Runtime.ConstrainedExecution.Consistency.WillNotCorruptState, cer: System.Runtime.ConstrainedExecution.Cer.Success)]
  internal unsafe static void djj(LanguageSupport* languageSupport) {
    // The increment sits in a finally block inside a constrained region, so a thread abort cannot
    // land between the increment and the flag being set. The flag makes djg undo only an increment
    // that happened.
    bool incremented = false;
    System.Runtime.CompilerServices.RuntimeHelpers.PrepareConstrainedRegions();
    try {
      djl((ajq*)languageSupport, "The C++ module failed to load.\n");
      System.Runtime.CompilerServices.RuntimeHelpers.PrepareConstrainedRegions();
      try {
      } finally {
        Interlocked.Increment(ref bej);
        incremented = true;
      }

      // Any exception from here on is reported with whatever message was last stored in the
      // handle.
      djb(languageSupport);
    } catch (Exception exception) {
      if (incremented) {
        djg(languageSupport: languageSupport, innerException: exception);
      }

      // The message read back is the last one stored by djl, so the error names the stage that
      // failed.
      did(errorMessage: djk((ajq*)languageSupport), innerException: exception);
    } catch {
      if (incremented) {
        djg(languageSupport: languageSupport, innerException: null);
      }

      did(errorMessage: djk((ajq*)languageSupport), innerException: null);
    }
  }

  [System.Security.SecuritySafeCriticalAttribute()]
  internal unsafe static string djk(ajq* handlePointer) {
    var pointer = new System.IntPtr(*(long*)handlePointer);
    var handle = (System.Runtime.InteropServices.GCHandle)pointer;
    return (string)handle.Target;
  }

  [System.Security.SecurityCriticalAttribute()]
  [System.Diagnostics.DebuggerStepThroughAttribute()]
  internal unsafe static ajq* djl(ajq* handlePointer, string value) {
    var pointer = new System.IntPtr(*(long*)handlePointer);
    var handle = (System.Runtime.InteropServices.GCHandle)pointer;
    handle.Target = value;
    return handlePointer;
  }

  [System.Security.SecurityCriticalAttribute()]
  [System.Diagnostics.DebuggerStepThroughAttribute()]
  internal unsafe static void djm(ajq* handlePointer) {
    var pointer = new System.IntPtr(*(long*)handlePointer);
    var handle = (System.Runtime.InteropServices.GCHandle)pointer;
    // Zeroing the slot after Free keeps the freed handle value from being used again.
    handle.Free();
    *(long*)handlePointer = ((nint)0);
  }

  [System.Security.SecuritySafeCriticalAttribute()]
  [System.Diagnostics.DebuggerStepThroughAttribute()]
  internal unsafe static ajq* djn(ajq* handlePointer) {
    // Allocates a normal handle with a null target; djl fills in the string later.
    var pointer = (System.IntPtr)System.Runtime.InteropServices.GCHandle.Alloc(value: null);
    *(long*)handlePointer = (long)pointer.ToPointer();
    return handlePointer;
  }

  [System.Security.SecurityCriticalAttribute()]
  [System.Diagnostics.DebuggerStepThroughAttribute()]
  internal unsafe static System.ValueType djo() {
    // A zero bfc means no handle has been stored, so null is returned.
    if (bfc != null) {
      var pointer = new System.IntPtr(bfc);
      var handle = (System.Runtime.InteropServices.GCHandle)pointer;
      return (ValueType)handle;
    }

    return null;
  }

  [System.Diagnostics.DebuggerStepThroughAttribute()]
  [System.Security.SecurityCriticalAttribute()]
  internal unsafe static void djp(object value) {
    // bfc is cleared before djq runs.
    bfc = null;
    djq(value);
  }

  [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.U1)]
  [System.Diagnostics.DebuggerStepThroughAttribute()]
  [System.Security.SecurityCriticalAttribute()]
  internal unsafe static bool djt() {
    int result;
    if (djr() != null) {
      result = 1;
    } else {
      result = 0;
    }
    return ((byte)(result)) != 0;
  }

  [System.Diagnostics.DebuggerStepThroughAttribute()]
  [System.Security.SecurityCriticalAttribute()]
  internal static void dju() {
    // The first user creates the lock object and resets the count to 0. Each call then adds one.
    if (!djt()) {
      djp(value: new Object())
    ;
      bfd = 0;
    }

    bfd = bfd + 1;
  }

  [System.Diagnostics.DebuggerStepThroughAttribute()]
  [System.Security.SecurityCriticalAttribute()]
  internal static void djv() {
    // The call that brings the count back to zero runs djs.
    bfd = bfd + -1;
    if (bfd == (0)) {
      djs();
    }
  }

  [System.Diagnostics.DebuggerStepThroughAttribute()]
  [System.Security.SecurityCriticalAttribute()]
  internal static void djw() {
    Monitor.Enter(obj: djr());
  }

  [System.Diagnostics.DebuggerStepThroughAttribute()]
  [System.Security.SecurityCriticalAttribute()]
  internal static void djx() {
    Monitor.Exit(obj: djr());
  }

  [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.U1)]
  [System.Diagnostics.DebuggerStepThroughAttribute()]
  [System.Security.SecurityCriticalAttribute()]
  internal static bool djy() {
    // Returns whether the lock was taken, so callers call djz only after a true result.
    var locked = false;
    if (djt()) {
      djw();
      locked = true;
    }

    return locked;
  }

  [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.U1)]
  [System.Diagnostics.DebuggerStepThroughAttribute()]
  [System.Security.SecurityCriticalAttribute()]
  internal static bool djz() {
    var unlocked = false;
    if (djt()) {
      djx();
      unlocked = true;
    }

    return unlocked;
  }

  [System.Diagnostics.DebuggerStepThroughAttribute()]
  [System.Security.SecurityCriticalAttribute()]
  [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.U1)]
  internal static bool dka() {
    dju();
    if (djt() == true) {
      return true;
    }

    return false;
  }

  [System.Diagnostics.DebuggerStepThroughAttribute()]
  [System.Security.SecurityCriticalAttribute()]
  internal static void dkb() {
    djv();
  }

  [System.Diagnostics.DebuggerStepThroughAttribute()]
  [System.Security.SecurityCriticalAttribute()]
  internal unsafe static int _initatexit_m() {
    bool expected = true;
    int result = 0;
    if (dka() == expected) {
      // 256 bytes hold 32 entries of 8 bytes each (32 × 8 = 256), matching the capacity of 32.
      // Begin equal to end means the list is empty, and begin is stored encoded.
      var memory = System.Runtime.InteropServices.Marshal.AllocHGlobal(cb: 256);
      bfa = (delegate*<void>*)EncodePointer(memory.ToPointer());
      bfe = bfa;
      bfb = ((ulong)32);
      result = 1;
    }

    return result;
  }

  [System.Diagnostics.DebuggerStepThroughAttribute()]
  [System.Security.SecurityCriticalAttribute()]
  internal unsafe static int _initatexit_app_domain() {
    bool expected = true;
    if (dka() == expected) {
      var memory = System.Runtime.InteropServices.Marshal.AllocHGlobal(cb: 256);
      __onexitbegin_app_domain = (delegate*<void>*)EncodePointer(memory.ToPointer());
      __onexitend_app_domain = __onexitbegin_app_domain;
      __exit_list_size_app_domain = 32;
    }

    // Returns 1 even when dka fails, unlike _initatexit_m.
    return 1;
  }

  [System.Diagnostics.DebuggerStepThroughAttribute()]
  internal unsafe static System.ModuleHandle dkc() {
    return typeof(ThisModule).Module.ModuleHandle;
  }

  [System.Diagnostics.DebuggerStepThroughAttribute()]
  [System.Security.SecurityCriticalAttribute()]
  internal unsafe static delegate*<void*> dkd(delegate*<void*> methodToken) {
    var module = dkc();
    // The argument is a metadata token, not a real pointer. It is resolved against this module to
    // get the function's entry point.
    var handle = module.ResolveMethodHandle((int)(nint)methodToken);
    var pointer = handle.GetFunctionPointer();
    return (delegate*<void*>)pointer.ToPointer();
  }
}
