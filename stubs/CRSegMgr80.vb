' Stand-in for CRSegMgr80, the maker's security library: the privilege kinds the screens ask for.
Namespace CRSegMgr80

    Public Enum crEnumPrivilegios
        PRIV_ACESSA = 1
        crConsultar = 1
        PRIV_INSERE = 2
        priv_GRAVA = 2
        CR_Alterar = 3
        PRIV_REMOVE = 4
        CR_Excluir = 4
        PRIV_MONTA = 5
        CR_PRIV_EXECUTAR = 5
        crPriv_INCLUIR = 2
        crEdita = 3
        privAlterar = 3
        crExclui = 4
        crPrivExclusao = 4
        crPrivAcessar = 1
        crPrivAcessoL = 1
        crSalva = 2
        CRPrivAtualizacao = 3
        crPrvExec = 5
        crPrivAlteracao = 3
        crPrivAlterar = 3
        crePrivTodas = 5
        crePrvInc = 2
    End Enum

End Namespace
